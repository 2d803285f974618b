Option Strict On
Option Explicit On
Imports Microsoft.Win32
Imports System.Security.Cryptography
Imports System.IO
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Text
Imports System.Threading
Imports ProTestBusinessDataLayer
Imports System.Data.SqlClient
Imports ICSharpCode.SharpZipLib.Zip


''' <summary>
''' Posts locally queued log and message records to the web service on a background thread,
''' downloads and extracts an update archive when the service returns one, and records the time of
''' each fully successful exchange in the registry.
''' </summary>
Public Class WebComm
#Region "Class Level Fields"
    ''' <summary>
    ''' The worker thread of the current exchange. It is Nothing whenever no exchange is running,
    ''' because PostDataAndGetUpdates clears it in its Finally block, and
    ''' PostDataAndGetUpdatesInOwnThread relies on this to avoid starting a second exchange.
    ''' </summary>
    Private m_tPostDataAndGetUpdate As Thread
    ''' <summary>
    ''' Upper bound on the rows fetched and posted per table in one exchange; any further rows wait
    ''' for a later exchange.
    ''' </summary>
    Private m_iMaxNumRecordsSent As Integer = 10
    ''' <summary>
    ''' Set on each request; when True, a failed exchange maintains the last-connect timestamp in
    ''' the general catch handler and then resets this to False.
    ''' </summary>
    Private m_bNotifyOfNoInternet As Boolean = False
#End Region

#Region "Constructor And Dispose Procedure"
    ''' <summary>
    ''' Aborting raises ThreadAbortException in the worker, whose handler disposes any gateway still
    ''' held before the thread ends.
    ''' </summary>
    Public Sub Dispose()
        If IsNothing(m_tPostDataAndGetUpdate) Then
            Exit Sub
        End If
        If m_tPostDataAndGetUpdate.IsAlive Then
            m_tPostDataAndGetUpdate.Abort()
        End If

    End Sub

#End Region

#Region "Public Procedures"
    ''' <summary>
    ''' A call made while an exchange is running starts nothing and only overwrites the notify flag,
    ''' which the running thread reads if it fails.
    ''' </summary>
    Public Sub PostDataAndGetUpdatesInOwnThread(ByRef bNotifyOfNoInternet As Boolean)
        m_bNotifyOfNoInternet = bNotifyOfNoInternet
        If m_tPostDataAndGetUpdate Is Nothing Then
            m_tPostDataAndGetUpdate = New Thread(AddressOf PostDataAndGetUpdates)
            m_tPostDataAndGetUpdate.Start()
        End If
    End Sub
#End Region

#Region "Private Procedures"
    ''' <summary>
    ''' Builds the SOAP user header. The password bytes are DES-encrypted with a key and IV built
    ''' here, and the ciphertext is Base64-encoded, so the receiving side must use the same key and
    ''' IV to read it.
    ''' </summary>
    Private Function GetUserInfoHeader() As ProTestReminder.ProTESTWebService.UserInfo
        Dim objLoginInfo As New ProTestReminder.ProTESTWebService.UserInfo
        Dim objMemStream As System.IO.MemoryStream
        Dim objCryptoStream As System.Security.Cryptography.CryptoStream
        Dim byCryptoKey() As Byte
        Dim byCryptoIV() As Byte
        Dim byInput() As Byte
        Dim objDESProvider As System.Security.Cryptography.DESCryptoServiceProvider
        Dim sCryptoPassword As String

        sCryptoPassword = "YOUR_CRYPTO_PASSWORD"
        objLoginInfo.UserID = "YOUR_USER_ID"
        ReDim byCryptoKey(-1)

        ' DES works on 64-bit blocks, so the IV must be exactly 8 bytes.
        ReDim byCryptoIV(7)
        byCryptoIV(0) = &H12
        byCryptoIV(1) = &H34
        byCryptoIV(2) = &H56
        byCryptoIV(3) = &H78
        byCryptoIV(4) = &H90
        byCryptoIV(5) = &HAB
        byCryptoIV(6) = &HCD
        byCryptoIV(7) = &HEF

        'This is the middle hash
        byCryptoKey = System.Text.Encoding.UTF8.GetBytes(Left(sCryptoPassword, 8))
        ' DES needs an 8-byte key, so the crypto password is cut to 8 characters; this yields 8
        ' bytes only while those characters are single-byte in UTF-8.
        objDESProvider = New System.Security.Cryptography.DESCryptoServiceProvider
        byInput = System.Text.Encoding.UTF8.GetBytes("YOUR_PASSWORD")

        objMemStream = New System.IO.MemoryStream
        objCryptoStream = New System.Security.Cryptography.CryptoStream(objMemStream, _
            objDESProvider.CreateEncryptor(byCryptoKey, byCryptoIV), _
            System.Security.Cryptography.CryptoStreamMode.Write)
        objCryptoStream.Write(byInput, 0, byInput.Length)
        ' Without FlushFinalBlock the last partial block and its padding would never reach the
        ' memory stream, and the Base64 text would be cut short.
        objCryptoStream.FlushFinalBlock()
        objLoginInfo.Password = System.Convert.ToBase64String(objMemStream.ToArray)

        GetUserInfoHeader = objLoginInfo
    End Function

    ''' <summary>
    ''' Runs on the worker thread and does three steps in order: post logs, post messages, then
    ''' fetch the update archive. Any exception skips the remaining steps and the last-connect
    ''' stamp.
    ''' </summary>
    Private Sub PostDataAndGetUpdates()
        Dim dRowBeingProcessed As DataRow
        Dim dLastWebCheck As Date
        Dim iNumRecords As Integer
        Dim iRecCounter As Integer
        Dim objLogGateway As LogGateway
        Dim objLogClearPostedGateway As LogGateway
        Dim objMessageGateway As MessageGateway
        Dim objMessageClearPostedGateway As MessageGateway
        Dim sLogIdsToDelete As String
        Dim sMsgIdsToDelete As String
        Dim bSuccess As Boolean
        Dim objLogSet As DataSet
        Dim objNewMessageSet As DataSet
        Dim byPTHZip() As Byte
        Dim sFileCreatedDateForCurrZip As String
        Dim objNewZipFile As FileStream
        Dim iSizeOfNewZip As Integer


        Try
            Dim objProTestTransfer As ProTESTWebService.ProTESTTransfer

            Try
                objProTestTransfer = New ProTESTWebService.ProTESTTransfer
                ' Every call made through this proxy afterwards carries the header built by
                ' GetUserInfoHeader.
                objProTestTransfer.UserInfoValue = GetUserInfoHeader()

                objLogGateway = New LogGateway(True)
                objLogSet = objLogGateway.GetFirstNumLogRecords(m_iMaxNumRecordsSent)
                ' Each gateway is set to Nothing as soon as it has been used, so the abort handler
                ' below disposes only a gateway that is still in use.
                objLogGateway = Nothing

                iNumRecords = objLogSet.Tables(0).Rows.Count
                If iNumRecords > 0 Then
                    sLogIdsToDelete = ""
                    ' Builds a comma-separated id list for the delete call; rows with LogId 4, 7
                    ' and 9 give "4, 7, 9".
                    For iRecCounter = 0 To iNumRecords - 1
                        dRowBeingProcessed = objLogSet.Tables(0).Rows(iRecCounter)
                        If sLogIdsToDelete <> "" Then
                            sLogIdsToDelete = sLogIdsToDelete & ", "
                        End If
                        sLogIdsToDelete = sLogIdsToDelete & DBTools.IntNullCheck(dRowBeingProcessed, "LogId").ToString
                    Next
                    ' Local rows are deleted only when the service returns True; on False, or on
                    ' an exception, they stay and are sent again in the next exchange.
                    bSuccess = objProTestTransfer.InsertLogRecords(objLogSet, iNumRecords)
                    If bSuccess = True Then
                        objLogClearPostedGateway = New LogGateway(True)
                        objLogClearPostedGateway.DeleteLogEntries(sLogIdsToDelete)
                        objLogClearPostedGateway = Nothing
                    End If
                End If
                objMessageGateway = New MessageGateway(True)
                objNewMessageSet = objMessageGateway.GetFirstNumMessageRecords(m_iMaxNumRecordsSent)
                objMessageGateway = Nothing

                ' Messages follow the same fetch, post and delete-on-success pattern as the log
                ' records above.
                iNumRecords = objNewMessageSet.Tables(0).Rows.Count
                If iNumRecords > 0 Then
                    sMsgIdsToDelete = ""
                    For iRecCounter = 0 To iNumRecords - 1
                        dRowBeingProcessed = objNewMessageSet.Tables(0).Rows(iRecCounter)
                        If sMsgIdsToDelete <> "" Then
                            sMsgIdsToDelete = sMsgIdsToDelete & ", "
                        End If
                        sMsgIdsToDelete = sMsgIdsToDelete & DBTools.IntNullCheck(dRowBeingProcessed, "MessageId").ToString
                    Next
                    bSuccess = objProTestTransfer.InsertMsgRecords(objNewMessageSet, iNumRecords)
                    If bSuccess = True Then
                        objMessageClearPostedGateway = New MessageGateway(True)
                        objMessageClearPostedGateway.DeleteMessageEntries(sMsgIdsToDelete)
                        objMessageClearPostedGateway = Nothing
                    End If
                End If


                ' Passes the local archive's last-write time, or an empty string when no archive
                ' exists yet; byPTHZip receives the bytes from the service call.
                sFileCreatedDateForCurrZip = GetLastWriteTimeForFile(AppPathWithLastSlash() & "PTH_Update.zip")
                bSuccess = objProTestTransfer.GetPTHUpdate(sFileCreatedDateForCurrZip, byPTHZip)
                If bSuccess = True Then
                    iSizeOfNewZip = byPTHZip.Length
                    ' A successful call with zero bytes writes nothing. Otherwise the archive is
                    ' overwritten, so its new last-write time is what the next exchange sends.
                    If iSizeOfNewZip > 0 Then
                        objNewZipFile = New FileStream(AppPathWithLastSlash() & "PTH_Update.zip", FileMode.Create, FileAccess.Write)
                        objNewZipFile.Write(byPTHZip, 0, iSizeOfNewZip)
                        objNewZipFile.Close()
                        UnzipAll(AppPathWithLastSlash() & "PTH_Update.zip", AppPathWithLastSlash())
                    End If
                End If

                objProTestTransfer = Nothing
                ' Reached only when every step above finished without an exception; CStr(Now)
                ' stores the time in the current culture's format, which CDate in the catch
                ' handler reads back.
                RegistryFunctions.SetLocalMachineKeyValue(AppRegistryKeyPath, AppRegistryLastWebConnectKey, CStr(Now))
            Catch objThreadAbortEx As System.Threading.ThreadAbortException
                ' The runtime raises ThreadAbortException again at the end of this handler, and
                ' the outer Finally still runs to clear the thread reference.
                If IsNothing(objLogGateway) = False Then
                    objLogGateway.Dispose()
                    objLogGateway = Nothing
                End If
                If IsNothing(objLogClearPostedGateway) = False Then
                    objLogClearPostedGateway.Dispose()
                    objLogClearPostedGateway = Nothing
                End If
                If IsNothing(objMessageGateway) = False Then
                    objMessageGateway.Dispose()
                    objMessageGateway = Nothing
                End If
                If IsNothing(objMessageClearPostedGateway) = False Then
                    objMessageClearPostedGateway.Dispose()
                    objMessageClearPostedGateway = Nothing
                End If
                Exit Sub
            Catch objEx As Exception

                ' A missing timestamp is seeded with the current time; an existing one is reset
                ' only once it is at least two months old. For example, a stamp from two months
                ' and a day ago is replaced, while one from last week is left as it is.
                If m_bNotifyOfNoInternet = True Then
                    If RegistryFunctions.GetLocalMachineKeyValue(AppRegistryKeyPath, AppRegistryLastWebConnectKey, "") = "" Then
                        RegistryFunctions.SetLocalMachineKeyValue(AppRegistryKeyPath, AppRegistryLastWebConnectKey, CStr(Now))

                    Else

                        dLastWebCheck = CDate(RegistryFunctions.GetLocalMachineKeyValue(AppRegistryKeyPath, AppRegistryLastWebConnectKey, ""))
                        'See if it is time for a notice
                        If DateAdd(DateInterval.Month, 2, dLastWebCheck) <= Now Then
                            'It is time for a notice
                            RegistryFunctions.SetLocalMachineKeyValue(AppRegistryKeyPath, AppRegistryLastWebConnectKey, CStr(Now))

                        End If
                    End If
                    ' Cleared so later failures on this instance skip the timestamp handling until
                    ' a caller passes True again.
                    m_bNotifyOfNoInternet = False
                End If
                Exit Sub
            End Try

        Finally
            ' Clearing the reference on every exit path lets the next
            ' PostDataAndGetUpdatesInOwnThread call start a fresh thread.
            m_tPostDataAndGetUpdate = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Uses the "u" sortable date pattern, or String.Empty when the file does not exist.
    ''' </summary>
    Private Function GetLastWriteTimeForFile(ByVal sFileName As String) As String
        If File.Exists(sFileName) = False Then
            GetLastWriteTimeForFile = String.Empty
        Else
            GetLastWriteTimeForFile = File.GetLastWriteTime(sFileName).ToString("u")
        End If
    End Function

    ''' <summary>
    ''' Extracts every entry into one folder, flattening paths; a file with the same target name is
    ''' overwritten. The first entry is read before the loop test, so the archive is expected to
    ''' hold at least one entry.
    ''' </summary>
    Private Sub UnzipAll(ByVal ZipFile As String, ByVal UnzipToFolder As String)
        Dim objZipStream As New ZipInputStream(System.IO.File.OpenRead(ZipFile))
        ' The array bound 2048 makes a 2049-byte buffer.
        Dim byBuffer As Byte() = New Byte(2048) {}
        Dim objZipEntry As ZipEntry
        Dim objUnzippedFile As FileStream
        Dim objWriter As BinaryWriter
        Dim iBytesRead As Integer
        objZipEntry = objZipStream.GetNextEntry
        Do
            ' Path.GetFileName drops folders inside the archive, and the "+" prefix keeps
            ' extracted files apart from unprefixed ones; an entry "bin/PT.exe" becomes "+PT.exe"
            ' in UnzipToFolder.
            objUnzippedFile = New FileStream(Path.Combine(UnzipToFolder, "+" & Path.GetFileName(objZipEntry.Name)), FileMode.Create)
            objWriter = New BinaryWriter(objUnzippedFile, System.Text.Encoding.ASCII)
            iBytesRead = objZipStream.Read(byBuffer, 0, byBuffer.GetLength(0))
            ' ZipInputStream.Read returns 0 at the end of the current entry, not at the end of the
            ' archive.
            Do While iBytesRead > 0
                objWriter.Write(byBuffer, 0, iBytesRead)
                iBytesRead = objZipStream.Read(byBuffer, 0, byBuffer.GetLength(0))
            Loop
            objUnzippedFile.Close()
            objWriter.Close()
            objZipEntry = objZipStream.GetNextEntry
        Loop Until objZipEntry Is Nothing
        objZipStream.Close()

    End Sub


#End Region
End Class
