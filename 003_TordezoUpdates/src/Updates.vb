Option Strict On

Public Class Updates
    ''' <summary>
    ''' Set only in Main, so Manager returns Nothing until Main has created it.
    ''' </summary>
    Private Shared m_UpdatesManager As UpdatesManager
    Private Shared m_Reboot As Boolean

    Public Shared ReadOnly Property Manager() As UpdatesManager
        Get
            Return m_UpdatesManager
        End Get
    End Property

    Public Shared Property Reboot() As Boolean
        Get
            Return m_Reboot
        End Get
        Set(ByVal value As Boolean)
            m_Reboot = value
        End Set
    End Property

    <STAThread()> _
    Public Shared Sub Main()
        Try

            Application.EnableVisualStyles()
            Application.DoEvents()

            m_UpdatesManager = New UpdatesManager()
            ' The message loop runs only when Initialize and CanExecute both return True.
            If m_UpdatesManager.Initialize Then
                If m_UpdatesManager.CanExecute() Then
                    Application.Run(m_UpdatesManager)
                End If
            End If

        Catch ex As Exception
            If m_UpdatesManager IsNot Nothing Then
                m_UpdatesManager.Trace(ex.ToString(), "Updates.Manager.Main", False, False)
            End If

        Finally

            Application.Exit()

            ' Checked in Finally, so a reboot requested through Reboot still happens after an
            ' exception. The flags combine into one shutdown reason describing a planned
            ' application installation.
            If m_Reboot Then
                APIUtils.ShutDownSystem(APIUtils.ExitWindowsFlags.EWX_RESET, APIUtils.ShutDownReasons.SHTDN_REASON_MINOR_INSTALLATION Or APIUtils.ShutDownReasons.SHTDN_REASON_FLAG_PLANNED Or APIUtils.ShutDownReasons.SHTDN_REASON_MAJOR_APPLICATION)
            End If
        End Try

    End Sub

End Class  'Class Updates
