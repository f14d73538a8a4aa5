' Reports the machine's internet connection state in a message box, using the wininet call
' InternetGetConnectedStateExA. It fills a null-padded buffer, lets the API write the connection
' name and flag bits, cuts the name at the first null, then tests each flag bit to build the
' report. Option Strict Off lets the Integer results serve as If conditions.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Public Class VELTALIABackup

    Private Const INTERNET_CONNECTION_MODEM As Integer = &H1 'Modem conection
    Private Const INTERNET_CONNECTION_LAN As Integer = &H2 'LAN Conection
    Private Const INTERNET_CONNECTION_PROXY As Integer = &H4 'Proxy conection
    Private Const INTERNET_RAS_INSTALLED As Integer = &H10
    Private Const INTERNET_CONNECTION_OFFLINE As Integer = &H20
    Private Const INTERNET_CONNECTION_CONFIGURED As Integer = &H40 'Conectado

    Private Declare Function InternetGetConnectedStateEx Lib "wininet.dll" Alias "InternetGetConnectedStateExA" (ByRef lpdwFlags As Integer, ByVal lpszConnectionName As String, ByVal dwNameLen As Integer, ByVal dwReserved As Integer) As Integer

    Public Sub verificar_con(Optional ByRef ConnectionInfo As Integer = 0, Optional ByRef sConnectionName As String = "")

        Dim lFlags As Integer
        Dim lCharPos As Integer
        Dim sString As String
        Dim strMSG As String

        ' Holds 513 nulls while only 512 is passed as the length, so a null always remains after
        ' the name.
        sString = New String(Chr(0), 512 + 1)

        If InternetGetConnectedStateEx(lFlags, sString, 512, 0&) Then

            ' modem connection always puts in tho connection name
            ' so parse it out

            lCharPos = InStr(sString, vbNullChar)

            ' InStr is 1-based: a six-character name puts the first null at 7, so Left keeps 6
            ' characters.
            If lCharPos > 0 Then
                sConnectionName = Left(sString, lCharPos - 1)
            Else
                sConnectionName = ""
            End If

            strMSG = "Connect: YES" & vbCrLf & "Name: " & sConnectionName

            ' LAN wins over modem: flags &H3 report only "USE: LAN".
            If lFlags And INTERNET_CONNECTION_LAN Then
                strMSG = strMSG & vbCrLf & "USE: LAN"
            ElseIf lFlags And INTERNET_CONNECTION_MODEM Then
                strMSG = strMSG & vbCrLf & "USE: Modem"
            End If

            ' The proxy bit is tested on its own, so it can follow LAN or modem.
            If lFlags And INTERNET_CONNECTION_PROXY Then
                strMSG = strMSG & vbCrLf & "USE: Proxy"
            End If

            If lFlags And INTERNET_RAS_INSTALLED Then
                strMSG = strMSG & vbCrLf & "RAS: YES"
            Else
                strMSG = strMSG & vbCrLf & "RAS: NO"
            End If

            ' Flags &H22 report LAN and OFF-LINE together.
            If lFlags And INTERNET_CONNECTION_OFFLINE Then
                strMSG = strMSG & vbCrLf & ">> OFF-LINE <<"
            Else
                strMSG = strMSG & vbCrLf & ">> ON-LINE <<"
            End If

            If lFlags And INTERNET_CONNECTION_CONFIGURED Then
                strMSG = strMSG & vbCrLf & "Cnx Config: YES"
            Else
                strMSG = strMSG & vbCrLf & "Cnx Config: NO"
            End If

        Else
            ' On failure sConnectionName keeps the caller's value.
            strMSG = "Connect: NO"
        End If

        MsgBox(strMSG, MsgBoxStyle.Information, "DorsaNo :: OnLineBackup")

    End Sub


End Class
