''' <summary>
''' Does file downloading in a seperate thread and propagates information back to the caller
''' </summary>
Public Class Download

#Region " Events "

    ''' <summary>
    ''' Raised once per block read while the total size is known. It is raised from a thread-pool
    ''' thread, so UI handlers must marshal back to their own thread.
    ''' </summary>
    Public Event ProgressChanged As ProgressChangedHandler
    ''' <summary>
    ''' Raised exactly once per BeginDownload, also from a thread-pool thread, carrying
    ''' StartDownload's result.
    ''' </summary>
    Public Event DownloadComplete As DownloadCompleteHandler

#End Region

#Region " Delegates "

    Public Delegate Sub ProgressChangedHandler(ByVal sender As Object, ByVal e As DownloadEventArgs)
    Public Delegate Sub DownloadCompleteHandler(ByVal sender As Object, ByVal e As DownloadResultEventArgs)
    Private Delegate Sub RaiseProgressChangedDelegate(ByVal bytesRead As Long, ByVal totalBytes As Long)
    Private Delegate Sub RaiseDownloadCompleteDelegate(ByVal result As Boolean)
    Private Delegate Function DownloadDelegate() As Boolean

#End Region

#Region " Private Variables "

    Private _sourceFile As String
    Private _targetFile As String
    ''' <summary>
    ''' Each Read asks for at most this many bytes. The default is 64 KiB.
    ''' </summary>
    Private _blockSize As Integer = 65536
    ''' <summary>
    ''' Read by the worker loop between blocks, so setting it from another thread stops the download
    ''' after the current block.
    ''' </summary>
    Private _hasUserCancelled As Boolean

#End Region

    Public Sub New()
        ' Replaces the process-wide default proxy with the system proxy using the current user's
        ' credentials. This affects every WebRequest in the process and is repeated on each
        ' construction.
        System.Net.WebRequest.DefaultWebProxy = System.Net.WebRequest.GetSystemWebProxy()
        System.Net.WebRequest.DefaultWebProxy.Credentials = System.Net.CredentialCache.DefaultCredentials
    End Sub

    Public Sub New(ByVal source As String, ByVal target As String)
        Me.New()
        _sourceFile = source
        _targetFile = target
    End Sub

    Public Property SourceFile() As String
        Get
            Return _sourceFile
        End Get
        Set(ByVal Value As String)
            _sourceFile = Value
        End Set
    End Property

    Public Property TargetFile() As String
        Get
            Return _targetFile
        End Get
        Set(ByVal Value As String)
            _targetFile = Value
        End Set
    End Property

    Public Property BlockSize() As Integer
        Get
            Return _blockSize
        End Get
        Set(ByVal Value As Integer)
            _blockSize = Value
        End Set
    End Property

    Public Property HasUserCancelled() As Boolean
        Get
            Return _hasUserCancelled
        End Get
        Set(ByVal Value As Boolean)
            _hasUserCancelled = Value
        End Set
    End Property

    ''' <summary>
    ''' Starts StartDownload on a thread-pool thread and returns True at once. The real outcome only
    ''' arrives through DownloadComplete, once DownloadCallback runs.
    ''' </summary>
    Public Function BeginDownload() As Boolean
        Dim dd As DownloadDelegate = New DownloadDelegate(AddressOf StartDownload)
        ' The delegate is passed as the async state so that DownloadCallback can call EndInvoke on
        ' the same instance.
        dd.BeginInvoke(New AsyncCallback(AddressOf DownloadCallback), dd)
        Return True
    End Function

    Private Function StartDownload() As Boolean
        Dim myClient As System.Net.WebClient = New System.Net.WebClient
        Dim myStream As System.IO.Stream = Nothing
        Dim hasErrors As Boolean
        Dim outFileStream As System.IO.FileStream = Nothing

        Dim rpcd As RaiseProgressChangedDelegate = New RaiseProgressChangedDelegate(AddressOf RaiseProgressChanged)

        Try
            Dim downBuffer() As Byte = New Byte(_blockSize) {}
            Dim bytesSize As Integer
            ' Made as a separate request before the transfer starts. A result of -1 means the size
            ' is unknown, and progress events are then suppressed.
            Dim fileSize As Long = Me.GetFileSize()
            Dim bytesRead As Long

            myStream = myClient.OpenRead(_sourceFile)
            outFileStream = New System.IO.FileStream(_targetFile, System.IO.FileMode.Create)

            bytesSize = myStream.Read(downBuffer, 0, _blockSize)

            ' Read returns 0 only at the end of the stream, so the loop copies every block until
            ' then unless a cancel is seen.
            Do While bytesSize > 0
                If _hasUserCancelled Then
                    Exit Do
                End If

                bytesRead += bytesSize
                ' Progress is sent asynchronously. For example, 32768 bytes read of 131072 gives
                ' 3276800 \ 131072 = 25 percent.
                If fileSize > -1 Then rpcd.BeginInvoke(bytesRead, fileSize, Nothing, Nothing)
                outFileStream.Write(downBuffer, 0, bytesSize)
                bytesSize = myStream.Read(downBuffer, 0, _blockSize)

            Loop

            outFileStream.Flush()
        Catch ex As Exception
            hasErrors = True
            ' Errors are shown in a desktop-level message box on the worker thread and then
            ' reported as a failed result.
            System.Windows.Forms.MessageBox.Show(ex.ToString, "Download Error", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation, System.Windows.Forms.MessageBoxDefaultButton.Button1, System.Windows.Forms.MessageBoxOptions.DefaultDesktopOnly)
        Finally
            If myStream IsNot Nothing Then
                myStream.Close()
            End If
            If outFileStream IsNot Nothing Then
                outFileStream.Close()
                ' A cancelled download leaves a partial file, so it is removed here after its
                ' stream is closed.
                If _hasUserCancelled Then System.IO.File.Delete(_targetFile)
            End If
            If myClient IsNot Nothing Then
                myClient.Dispose()
            End If
        End Try
        ' False if the user cancelled or any exception occurred; True only when the stream was
        ' fully copied.
        Return Not (_hasUserCancelled Or hasErrors)
    End Function

    Private Function GetFileSize() As Long
        Dim reply As System.Net.HttpWebResponse = Nothing
        ' Stays -1 when the request fails, including when the source is not an HTTP URI and the
        ' cast throws.
        Dim fileSize As Long = -1
        Try
            Dim req As System.Net.HttpWebRequest = CType(System.Net.HttpWebRequest.Create(_sourceFile), System.Net.HttpWebRequest)
            req.Credentials = System.Net.CredentialCache.DefaultCredentials
            reply = CType(req.GetResponse(), System.Net.HttpWebResponse)
            ' ContentLength is also -1 when the server sends no length header.
            fileSize = reply.ContentLength
        Catch ex As Exception
            ' to prevent a compiler warning ...
        Finally
            If reply IsNot Nothing Then
                reply.Close()
            End If
        End Try
        Return fileSize
    End Function

    Private Sub RaiseProgressChanged(ByVal bytesRead As Long, ByVal bytesTotal As Long)
        RaiseEvent ProgressChanged(Me, New DownloadEventArgs(CType(((bytesRead * 100) \ bytesTotal), Integer)))
    End Sub

    Private Sub RaiseDownloadComplete(ByVal result As Boolean)
        RaiseEvent DownloadComplete(Me, New DownloadResultEventArgs(result))
    End Sub

    ''' <summary>
    ''' Runs on the worker thread once StartDownload finishes. EndInvoke returns its Boolean result
    ''' and completes the asynchronous call.
    ''' </summary>
    Private Sub DownloadCallback(ByVal ar As IAsyncResult)
        Dim rdcd As RaiseDownloadCompleteDelegate = New RaiseDownloadCompleteDelegate(AddressOf RaiseDownloadComplete)

        ' get original delegate object
        Dim dd As DownloadDelegate = CType(ar.AsyncState, DownloadDelegate)
        Dim result As Boolean = dd.EndInvoke(ar)

        ' now raise the event
        rdcd.BeginInvoke(result, Nothing, Nothing)
    End Sub

End Class ' Download

Public Class DownloadResultEventArgs
    Private _success As Boolean

    Public Sub New(ByVal success As Boolean)
        _success = success
    End Sub

    Public ReadOnly Property Success() As Boolean
        Get
            Return _success
        End Get
    End Property
End Class ' Download Result Event Args

Public Class DownloadEventArgs
    Private _percentDone As Integer

    Public Sub New(ByVal PercentDone As Integer)
        _percentDone = PercentDone
    End Sub

    Public ReadOnly Property PercentDone() As Integer
        Get
            Return _percentDone
        End Get
    End Property
End Class ' Download Progress Event Args
