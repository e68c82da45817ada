Imports System.Net.NetworkInformation
Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' The identity series of this machine for an RFC. 1 gives the RFC back; 2, 3 and 4 are the
''' initial, additional and extra series; 5 is the equipment code. They come from the RFC, the
''' machine's name and the address of its first network adapter, so they stay the same for one
''' RFC on one machine.
''' </summary>
Public Module SntzLicTELRARA

    Public Function LaSerieDelEquipo(ByVal RFC As String, ByVal TipoDeDato As Integer) As String
        If TipoDeDato = 1 Then Return RFC
        Dim Adaptador As String = NetworkInterface.GetAllNetworkInterfaces().
            Where(Function(n) n.NetworkInterfaceType <> NetworkInterfaceType.Loopback).
            Select(Function(n) n.GetPhysicalAddress().ToString()).FirstOrDefault()
        Dim Origen As String = TipoDeDato & "|" & RFC & "|" & Environment.MachineName & "|" & Adaptador
        Using Sha As SHA256 = SHA256.Create()
            Dim Huella As String = BitConverter.ToString(Sha.ComputeHash(Encoding.UTF8.GetBytes(Origen))).Replace("-", "")
            Return Huella.Substring(0, If(TipoDeDato = 5, 20, 16))
        End Using
    End Function

End Module

Namespace Global.TELRARACodEquip

    ''' <summary>
    ''' The same routine as SntzLicTELRARA.LaSerieDelEquipo, under the name the activator uses.
    ''' </summary>
    Public Class TELRARACodEquip

        Public Function DameSerieDelEquipo(ByVal RFC As String, ByVal TipoDeDato As Integer) As String
            Return TELRARACodEquipo.SntzLicTELRARA.LaSerieDelEquipo(RFC, TipoDeDato)
        End Function

    End Class

End Namespace
