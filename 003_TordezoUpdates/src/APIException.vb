' Turns a Win32 error code into an exception whose Message is the system's text for that code. The
' text is looked up through FormatMessage when the exception is built. Callers either pass the
' code or let the constructor read the last Win32 error, and they may also record the name of the
' failing function.
Imports System.Text
Imports System.Runtime.InteropServices

Public Class APIException
    Inherits ApplicationException

    Private m_FunctionName As String
    Private m_Message As String
    Private Const FORMAT_MESSAGE_FROM_SYSTEM = &H1000
    Private Const MAX_MESSAGE_LENGTH = 512

    <DllImport("kernel32.dll", EntryPoint:="FormatMessageA", ExactSpelling:=True, CharSet:=CharSet.Ansi, CallingConvention:=CallingConvention.StdCall)> _
    Public Overloads Shared Function FormatMessage(ByVal dwFlags As Integer, ByVal lpSource As Integer, ByVal dwMessageId As Integer, ByVal dwLanguageId As Integer, ByVal lpBuffer As StringBuilder, ByVal nSize As Integer, ByVal Arguments As Integer) As Integer
    End Function

    ''' <summary>
    ''' FormatMessage returns the count of characters written, or 0 on failure, so an unknown code
    ''' gives an empty message rather than an exception. Source 0 with FROM_SYSTEM reads the system
    ''' message table, and language 0 lets the system choose the language.
    ''' </summary>
    Private Shared Function GetAPIErrorMessageDescription(ByVal ApiErrNumber As Integer) As String
        Dim Buffer As New StringBuilder(MAX_MESSAGE_LENGTH)
        Dim Length As Integer = APIException.FormatMessage(FORMAT_MESSAGE_FROM_SYSTEM, 0, ApiErrNumber, 0, Buffer, Buffer.Capacity, 0)
        If Length > 0 Then
            Return Buffer.ToString
        Else
            Return ""
        End If
    End Function

    Public Sub New(ByVal ErrNumber As Integer, ByVal FunctionName As String)
        MyBase.New()
        m_Message = GetAPIErrorMessageDescription(ErrNumber)
        m_FunctionName = FunctionName
    End Sub

    Public Sub New(ByVal ErrNumber As Integer)
        MyBase.New()
        m_Message = GetAPIErrorMessageDescription(ErrNumber)
    End Sub

    Public Sub New()
        MyBase.New()
        ' This reads the error left by the last P/Invoke call that was declared with SetLastError,
        ' so the exception must be built right after the failing call and before any other such
        ' call.
        Dim ErrNumber As Integer = Marshal.GetLastWin32Error
        m_Message = GetAPIErrorMessageDescription(ErrNumber)

    End Sub
    Public Sub New(ByVal FunctionName As String)
        MyBase.New()
        Dim ErrNumber As Integer = Marshal.GetLastWin32Error
        m_Message = GetAPIErrorMessageDescription(ErrNumber)
        m_FunctionName = FunctionName
    End Sub

    ''' <summary>
    ''' This is Nothing when a constructor without a function name was used.
    ''' </summary>
    Public ReadOnly Property FunctionName() As String
        Get
            Return m_FunctionName
        End Get
    End Property


    ''' <summary>
    ''' The base message is replaced entirely, so this is empty whenever the lookup failed.
    ''' </summary>
    Public Overrides ReadOnly Property Message() As String
        Get
            Return m_Message
        End Get
    End Property
End Class
