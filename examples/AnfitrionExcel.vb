''' <summary>
''' Plays Excel's part for the add-in, and no more: loads DaldeVan.dll from the path given, finds the
''' worksheet function (a public method marked ExcelFunction) by name, converts the other arguments
''' to its parameter types, calls it and prints the result. Errors show as Excel shows them: #NAME?
''' for a function that is not there, #VALUE! for an argument that does not convert or a call that
''' fails (its cause goes to the error output).
''' Numbers are read and written with a point for decimals; dates are dd/MM/yyyy (or dd-MM-yyyy). An
''' argument left out arrives as Excel-DNA hands an omitted one: "" for text, 0 for a number.
''' </summary>
Module AnfitrionExcel

    Function Main(ByVal Argumentos As String()) As Integer
        If Argumentos.Length < 2 Then
            Console.Error.WriteLine("Uso: AnfitrionExcel.exe RutaDe\DaldeVan.dll Funcion [Argumento ...]")
            Return 2
        End If

        Dim Funcion As MethodInfo = BuscaFuncion(Assembly.LoadFrom(Argumentos(0)), Argumentos(1))
        If Funcion Is Nothing Then
            Console.WriteLine("#NAME?")
            Return 1
        End If

        Try
            Dim Parametros As ParameterInfo() = Funcion.GetParameters()
            If Argumentos.Length - 2 > Parametros.Length Then Throw New ArgumentException("Sobran argumentos.")
            Dim Valores(Parametros.Length - 1) As Object
            For i As Integer = 0 To Parametros.Length - 1
                Valores(i) = Convierte(If(i + 2 < Argumentos.Length, Argumentos(i + 2), Nothing), Parametros(i).ParameterType)
            Next
            Console.WriteLine(Convert.ToString(Funcion.Invoke(Nothing, Valores), CultureInfo.InvariantCulture))
            Return 0
        Catch ex As Exception
            Dim Causa As Exception = If(TypeOf ex Is TargetInvocationException, ex.InnerException, ex)
            Console.Error.WriteLine(Causa.GetType().Name & ": " & Causa.Message)
            Console.WriteLine("#VALUE!")
            Return 1
        End Try
    End Function

    ''' <summary>
    ''' Excel knows the functions by name without regard to case.
    ''' </summary>
    Private Function BuscaFuncion(ByVal Complemento As Assembly, ByVal Nombre As String) As MethodInfo
        For Each Tipo As Type In Complemento.GetExportedTypes()
            For Each Metodo As MethodInfo In Tipo.GetMethods(BindingFlags.Public Or BindingFlags.Static)
                If String.Equals(Metodo.Name, Nombre, StringComparison.OrdinalIgnoreCase) AndAlso
                   Metodo.GetCustomAttributes(False).Any(Function(Atributo) Atributo.GetType().Name = "ExcelFunctionAttribute") Then
                    Return Metodo
                End If
            Next
        Next
        Return Nothing
    End Function

    Private Function Convierte(ByVal Texto As String, ByVal Tipo As Type) As Object
        If Tipo Is GetType(String) Then Return If(Texto, "")
        If Texto Is Nothing Then Return Activator.CreateInstance(Tipo)
        If Tipo Is GetType(Date) Then
            Return Date.ParseExact(Texto, {"dd/MM/yyyy", "dd-MM-yyyy"}, CultureInfo.InvariantCulture, DateTimeStyles.None)
        End If
        Return Convert.ChangeType(Texto, Tipo, CultureInfo.InvariantCulture)
    End Function

End Module
