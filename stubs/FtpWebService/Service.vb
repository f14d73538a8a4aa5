' Stand-in for the maker's web service behind com.dorsano.www.FTPWebService (not available here):
' answers the SOAP 1.1 call Consultar_Dados(login, password) on 127.0.0.1 with a DataSet of one
' row (FTP host, password, user, each encrypted with FC_1WEB_Cripto, and the quota in KB) for the
' account of users.xml whose decrypted login and password match; otherwise a table with no rows.
' Usage: FtpWebService.exe [users.xml] [port]
Imports System.IO
Imports System.Net
Imports System.Xml
Imports _23053003_Criptograda.WEBINBR

Module Service

    Const ServiceNamespace As String = "http://www.webservice.example"

    Sub Main(ByVal args As String())
        Dim usersFile As String = If(args.Length > 0, args(0), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "users.xml"))
        Dim port As String = If(args.Length > 1, args(1), "8731")
        Dim listener As New HttpListener
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
        listener.Start()
        Console.WriteLine("FtpWebService on port " & port)
        While True
            Dim context As HttpListenerContext = listener.GetContext()
            Try
                Dim request As New XmlDocument
                request.Load(context.Request.InputStream)
                Dim names As New XmlNamespaceManager(request.NameTable)
                names.AddNamespace("w", ServiceNamespace)
                Dim call_ As XmlNode = request.SelectSingleNode("//w:Consultar_Dados", names)
                Dim answer As Byte() = Reply(Account(usersFile, call_.SelectSingleNode("w:login", names).InnerText, call_.SelectSingleNode("w:password", names).InnerText))
                context.Response.ContentType = "text/xml; charset=utf-8"
                context.Response.OutputStream.Write(answer, 0, answer.Length)
            Catch ex As Exception
                Console.WriteLine(ex.Message)
                context.Response.StatusCode = 500
            End Try
            context.Response.Close()
        End While
    End Sub

    ''' <summary>The table handed back: the matching account's row, or none.</summary>
    Function Account(ByVal usersFile As String, ByVal login As String, ByVal password As String) As DataSet
        Dim data As New DataSet()
        Dim table As DataTable = data.Tables.Add("Table")
        For Each column As String In {"host", "password", "user", "quota"}
            table.Columns.Add(column)
        Next
        Dim users As New XmlDocument
        users.Load(usersFile)
        For Each user As XmlElement In users.SelectNodes("/users/user")
            If user.GetAttribute("login") = FC_1WEB_Cripto.Decrypt(login) AndAlso user.GetAttribute("password") = FC_1WEB_Cripto.Decrypt(password) Then
                table.Rows.Add(FC_1WEB_Cripto.Encrypt(user.GetAttribute("ftpHost")), FC_1WEB_Cripto.Encrypt(user.GetAttribute("ftpPassword")), FC_1WEB_Cripto.Encrypt(user.GetAttribute("ftpUser")), user.GetAttribute("quotaKB"))
            End If
        Next
        Return data
    End Function

    ''' <summary>The SOAP response, the DataSet as schema and diffgram, as DataSet serializes; one
    ''' writer, so the DataSet's elements leave the response's default namespace.</summary>
    Function Reply(ByVal data As DataSet) As Byte()
        Dim buffer As New MemoryStream
        Using writer As XmlWriter = XmlWriter.Create(buffer, New XmlWriterSettings With {.Encoding = New Text.UTF8Encoding(False)})
            writer.WriteStartElement("soap", "Envelope", "http://schemas.xmlsoap.org/soap/envelope/")
            writer.WriteStartElement("soap", "Body", "http://schemas.xmlsoap.org/soap/envelope/")
            writer.WriteStartElement("Consultar_DadosResponse", ServiceNamespace)
            writer.WriteStartElement("Consultar_DadosResult", ServiceNamespace)
            data.WriteXmlSchema(writer)
            data.WriteXml(writer, XmlWriteMode.DiffGram)
            writer.WriteEndDocument()
        End Using
        Return buffer.ToArray()
    End Function

End Module
