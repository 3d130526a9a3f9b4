' Stand-in for Windows Script Host's WScript.Shell object (there is no COM here): CreateObject finds
' this class by its ProgId. RegRead and RegWrite hand on to Microsoft.Win32.Registry.
Imports System.Runtime.InteropServices
Imports Microsoft.Win32

<ProgId("WScript.Shell")> _
Public Class WScriptShell

    ''' <summary>
    ''' The value at "HIVE\key path\value name"; a missing key or value throws, as WScript.Shell does.
    ''' </summary>
    Public Function RegRead(ByVal name As String) As Object
        Dim keyPath As String = Nothing
        Dim valueName As String = Nothing
        Dim root As RegistryKey = RootOf(name, keyPath, valueName)
        Using key As RegistryKey = root.OpenSubKey(keyPath)
            Dim value As Object = Nothing
            If key IsNot Nothing Then value = key.GetValue(valueName)
            If value Is Nothing Then
                Throw New ArgumentException("Unable to open registry key """ & name & """ for reading.")
            End If
            Return value
        End Using
    End Function

    Public Sub RegWrite(ByVal name As String, ByVal value As Object)
        Dim keyPath As String = Nothing
        Dim valueName As String = Nothing
        Using key As RegistryKey = RootOf(name, keyPath, valueName).CreateSubKey(keyPath)
            key.SetValue(valueName, value)
        End Using
    End Sub

    Private Shared Function RootOf(ByVal name As String, ByRef keyPath As String, ByRef valueName As String) As RegistryKey
        Dim first As Integer = name.IndexOf("\"c)
        Dim last As Integer = name.LastIndexOf("\"c)
        keyPath = name.Substring(first + 1, last - first - 1)
        valueName = name.Substring(last + 1)
        If name.Substring(0, first) <> "HKLM" Then
            Throw New ArgumentException("Invalid root in registry key """ & name & """.")
        End If
        Return Registry.LocalMachine
    End Function
End Class
