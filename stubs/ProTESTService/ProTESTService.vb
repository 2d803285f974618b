' STAND-IN for the ProTEST web service that PTR's WebComm calls through ProTESTWebService/References.vb,
' which can't be had here. It listens on 127.0.0.1 (HTTP/1.1 over a TcpListener: the requests come
' through a proxy setting and name the service's own host, which HttpListener would refuse). The https
' call opens a tunnel with CONNECT, and TLS runs inside it with ProTESTService.pfx beside this program,
' a certificate for the service's host that the build makes and the run scripts trust. It answers
' SOAP 1.1 (document/literal, as the
' proxy sends it) for the three methods WebComm calls:
'   InsertLogRecords, InsertMsgRecords: keep the posted DataSet, one XML file per call in received/;
'   GetPTHUpdate: the bytes of PTH_Update.zip in its folder when that zip is newer than the date
'   the client sends (its own copy's last write time, format "u"), else nothing.
' Run: mono ProTESTService.exe PORT FOLDER (PTR reaches it through the defaultProxy of PTR.exe.config).

Imports System.IO
Imports System.Net
Imports System.Net.Security
Imports System.Net.Sockets
Imports System.Security.Cryptography.X509Certificates
Imports System.Text
Imports System.Threading

Public Class ProTESTService

    Private Shared ReadOnly Soap As XNamespace = "http://schemas.xmlsoap.org/soap/envelope/"
    Private Shared ReadOnly Service As XNamespace = "http://www.protest-service.example/ProTESTWebService/ProTESTTransfer"

    Private ReadOnly m_objListener As TcpListener
    Private ReadOnly m_sFolder As String
    Private ReadOnly m_objCertificate As New X509Certificate2(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ProTESTService.pfx"), "")
    Private m_iCalls As Integer

    Public Sub New(ByVal iPort As Integer, ByVal sFolder As String)
        m_sFolder = sFolder
        Directory.CreateDirectory(Path.Combine(sFolder, "received"))
        m_objListener = New TcpListener(IPAddress.Loopback, iPort)
    End Sub

    Public Shared Sub Main(ByVal CmdArgs() As String)
        Dim objService As New ProTESTService(CInt(CmdArgs(0)), CmdArgs(1))
        objService.Start()
        Console.WriteLine("ProTEST service stand-in on 127.0.0.1:" & CmdArgs(0) & ", folder " & Path.GetFullPath(CmdArgs(1)))
        Thread.Sleep(Timeout.Infinite)
    End Sub

    Public Sub Start()
        m_objListener.Start()
        Dim objThread As New Thread(AddressOf Listen) With {.IsBackground = True}
        objThread.Start()
    End Sub

    Public Sub [Stop]()
        m_objListener.Stop()
        m_objCertificate.Dispose()
    End Sub

    Private Sub Listen()
        Do
            Dim objClient As TcpClient
            Try
                objClient = m_objListener.AcceptTcpClient()
            Catch ex As Exception
                Exit Do
            End Try
            Using objClient
                Dim objStream As Stream = objClient.GetStream()
                Dim sStatus As String = "200 OK", abReply() As Byte
                Try
                    Dim aHeaders As List(Of String) = ReadHeaders(objStream)
                    If aHeaders(0).StartsWith("connect ") Then
                        Dim abTunnel() As Byte = Encoding.ASCII.GetBytes("HTTP/1.1 200 Connection established" & vbCrLf & vbCrLf)
                        objStream.Write(abTunnel, 0, abTunnel.Length)
                        Dim objTls As New SslStream(objStream)
                        objTls.AuthenticateAsServer(m_objCertificate)
                        objStream = objTls
                        aHeaders = ReadHeaders(objStream)
                    End If
                    abReply = Answer(ReadBody(objStream, aHeaders))
                Catch ex As Exception
                    Console.Error.WriteLine(ex)
                    sStatus = "500 Internal Server Error"
                    abReply = Encoding.UTF8.GetBytes(ex.Message)
                End Try
                Dim abHead() As Byte = Encoding.ASCII.GetBytes("HTTP/1.1 " & sStatus & vbCrLf & "Content-Type: text/xml; charset=utf-8" & vbCrLf & _
                    "Content-Length: " & abReply.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
                objStream.Write(abHead, 0, abHead.Length)
                objStream.Write(abReply, 0, abReply.Length)
                objStream.Close()
            End Using
        Loop
    End Sub

    ''' <summary>The request line and headers of an HTTP request, up to the blank line, in lower case.</summary>
    Private Shared Function ReadHeaders(ByVal objStream As Stream) As List(Of String)
        Dim aHeaders As New List(Of String)
        Do
            Dim objLine As New List(Of Byte)
            Dim iByte As Integer = objStream.ReadByte()
            Do Until iByte = 10 OrElse iByte = -1
                objLine.Add(CByte(iByte))
                iByte = objStream.ReadByte()
            Loop
            Dim sLine As String = Encoding.ASCII.GetString(objLine.ToArray()).TrimEnd(ControlChars.Cr)
            If sLine = "" Then Exit Do
            aHeaders.Add(sLine.ToLowerInvariant())
        Loop
        Return aHeaders
    End Function

    ''' <summary>The body of an HTTP request after its headers: Content-Length bytes.</summary>
    Private Shared Function ReadBody(ByVal objStream As Stream, ByVal aHeaders As List(Of String)) As Byte()
        If aHeaders.Contains("expect: 100-continue") Then
            Dim abContinue() As Byte = Encoding.ASCII.GetBytes("HTTP/1.1 100 Continue" & vbCrLf & vbCrLf)
            objStream.Write(abContinue, 0, abContinue.Length)
        End If
        Dim abBody(CInt(aHeaders.First(Function(h) h.StartsWith("content-length:")).Substring(15)) - 1) As Byte
        Dim iRead As Integer = 0
        Do While iRead < abBody.Length
            iRead += objStream.Read(abBody, iRead, abBody.Length - iRead)
        Loop
        Return abBody
    End Function

    Private Function Answer(ByVal abRequest() As Byte) As Byte()
        Dim objRequest As XDocument = XDocument.Load(New MemoryStream(abRequest))
        Dim objCall As XElement = objRequest.Root.Element(Soap + "Body").Elements().First()
        Dim sMethod As String = objCall.Name.LocalName
        Dim objResult As New XElement(Service + (sMethod & "Response"))

        Select Case sMethod
            Case "InsertLogRecords", "InsertMsgRecords"
                Dim objSet As New DataSet()
                objSet.ReadXml(objCall.Elements().First().CreateReader())
                m_iCalls += 1
                objSet.WriteXml(Path.Combine(m_sFolder, "received", sMethod.Substring(6) & "-" & Now.ToString("yyyyMMddHHmmss") & "-" & m_iCalls & ".xml"))
                objResult.Add(New XElement(Service + (sMethod & "Result"), "true"))
            Case "GetPTHUpdate"
                Dim sZip As String = Path.Combine(m_sFolder, "PTH_Update.zip")
                Dim sClientDate As String = objCall.Element(Service + "sCurrentZipFileDate").Value
                Dim bNewer As Boolean = File.Exists(sZip) AndAlso (sClientDate = "" OrElse _
                    File.GetLastWriteTime(sZip).ToString("u") > sClientDate)
                objResult.Add(New XElement(Service + "GetPTHUpdateResult", If(bNewer, "true", "false")))
                If bNewer Then objResult.Add(New XElement(Service + "btUpdateFile", Convert.ToBase64String(File.ReadAllBytes(sZip))))
            Case Else
                Throw New NotSupportedException(sMethod & " is not served here")
        End Select

        Return Encoding.UTF8.GetBytes(New XDocument(New XElement(Soap + "Envelope", _
            New XAttribute(XNamespace.Xmlns + "soap", Soap), New XElement(Soap + "Body", objResult))).ToString())
    End Function

End Class
