' A modal dialog that edits update settings and keeps them as attributes of one root element in an
' XML file under Manager.DataPath. Display records whether to announce "up to date" and then
' blocks in ShowDialog. On load, the form registers with Manager, shows a balloon, applies
' defaults in InitSettings and then overrides them from the file in LoadSettings. OK writes the
' controls and private fields back through SaveSettings and mirrors the copy, location and
' background values into Manager. Cancel leaves the file untouched. InitializeSettings writes a
' default file without showing the form.
Imports System.IO
Imports System.Xml
Imports System.ComponentModel

Partial Public Class UpdatesSettings
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set by Display before the form loads, and read in the Load handler to choose the balloon
    ''' text.
    ''' </summary>
    Private m_upToDateAdvertising As Boolean

    ''' <summary>
    ''' These three values have no controls on this form. They come from the file and go to the
    ''' Advanced dialog, and SaveSettings writes them back.
    ''' </summary>
    Private m_CopyUpdates As Boolean
    Private m_Location As String
    Private m_UseBackgroundTransfer As Boolean
    ''' <summary>
    ''' Stays False unless OK was pressed, so closing the window any other way reports cancellation.
    ''' </summary>
    Private m_Result As Boolean

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' ShowDialog returns only after Close, so m_Result is final by the time it is returned.
    ''' </summary>
    Public Function Display(ByVal upToDateAdvertising As Boolean) As Boolean
        m_upToDateAdvertising = upToDateAdvertising
        ShowDialog()

        Return m_Result
    End Function

    Friend Shared Sub InitializeSettings()
        Dim settingsDoc As XmlDocument = New XmlDocument
        Dim MainElement As XmlElement
        Dim configFileName As String = Path.Combine(Manager.DataPath, Manager.ConfigFileName)

        MainElement = settingsDoc.CreateElement("TordezoUpdates")
        With MainElement
            ' CInt(True) is -1 in VB, so the attribute reads "-1" and "0" for False. LoadSettings
            ' turns these back into Booleans with CBool.
            .SetAttribute("UseAutoUpdate", CInt(True).ToString)
            .SetAttribute("NotifyBeforeDownload", CInt(True).ToString)
            .SetAttribute("CopyUpdates", CInt(False).ToString)
            .SetAttribute("Location", String.Empty)
            .SetAttribute("UseBackgroundTransfer", CInt(False).ToString)
        End With

        settingsDoc.AppendChild(MainElement)
        ' Saving replaces any existing file completely.
        settingsDoc.Save(configFileName)

        ' Manager is updated directly, so it matches the file without the file being read back.
        Manager.CopyUpdates = False
        Manager.CopyLocation = String.Empty
        Manager.UseBackgroundTransfer = False
    End Sub

    Private Sub InitSettings()
        ' Background transfer is assumed when BITS is supported. Otherwise the automatic download
        ' option is disabled. LoadSettings may change both afterwards.
        If Manager.IsBITSSupported = True Then
            m_UseBackgroundTransfer = True
        Else
            rdbDownload.Enabled = False
        End If
    End Sub

    Private Sub LoadSettings()
        Dim settingsDoc As XmlDocument = New XmlDocument
        Dim configFileName As String = Path.Combine(Manager.DataPath, Manager.ConfigFileName)

        ' With no file, the InitSettings defaults and the controls' designer state stay in place.
        If File.Exists(configFileName) Then
            Try
                settingsDoc.Load(configFileName)
            Catch ex As Exception
                ' A file that cannot be parsed is traced and ignored, and the defaults are kept.
                Manager.Trace(ex.ToString, "UpdatesSettings.LoadSettings", False, False)
                Exit Sub
            End Try

            Dim MainElement As XmlElement
            Dim sValue As String

            MainElement = settingsDoc.DocumentElement
            With MainElement
                If .HasAttribute("UseAutoUpdate") = True Then
                    sValue = .GetAttribute("UseAutoUpdate")
                    ' CBool accepts "-1" or "1" as True and "0" as False. Text that is neither
                    ' numeric nor a Boolean word throws.
                    If CBool(sValue) = True Then
                        rdbUseAutoUpdate.Checked = True
                    Else
                        rdbManual.Checked = True
                    End If
                End If
                If .HasAttribute("UseBackgroundTransfer") = True Then
                    sValue = .GetAttribute("UseBackgroundTransfer")
                    ' Without BITS support this is False even when the file says -1, and the
                    ' download option is then greyed out.
                    m_UseBackgroundTransfer = Manager.IsBITSSupported AndAlso CBool(sValue)
                    rdbDownload.Enabled = m_UseBackgroundTransfer
                End If
                If .HasAttribute("NotifyBeforeDownload") = True Then
                    sValue = .GetAttribute("NotifyBeforeDownload")
                    ' This relies on UseBackgroundTransfer being read first. If
                    ' NotifyBeforeDownload is "0" and background transfer is on, download is
                    ' selected. With background transfer off, notify is forced.
                    If CBool(sValue) = True OrElse m_UseBackgroundTransfer = False Then
                        rdbNotify.Checked = True
                    Else
                        rdbDownload.Checked = True
                    End If
                End If
                If .HasAttribute("CopyUpdates") = True Then
                    sValue = .GetAttribute("CopyUpdates")
                    m_CopyUpdates = CBool(sValue)
                End If
                If .HasAttribute("Location") = True Then
                    m_Location = .GetAttribute("Location")
                End If
            End With

        End If
    End Sub

    Private Sub SaveSettings()
        Dim settingsDoc As XmlDocument = New XmlDocument
        Dim MainElement As XmlElement
        Dim configFileName As String = Path.Combine(Manager.DataPath, Manager.ConfigFileName)

        ' A fresh document is built, so any attribute not written below is lost from the file.
        MainElement = settingsDoc.CreateElement("TordezoUpdates")

        With MainElement
            .SetAttribute("UseAutoUpdate", CInt(rdbUseAutoUpdate.Checked).ToString)

            .SetAttribute("NotifyBeforeDownload", CInt(rdbNotify.Checked).ToString)
            .SetAttribute("CopyUpdates", CInt(m_CopyUpdates).ToString)
            .SetAttribute("Location", m_Location)
            .SetAttribute("UseBackgroundTransfer", CInt(m_UseBackgroundTransfer).ToString)

        End With

        settingsDoc.AppendChild(MainElement)
        settingsDoc.Save(configFileName)

        ' Only these three settings are mirrored into Manager. The radio button choices live only
        ' in the file.
        Manager.CopyUpdates = m_CopyUpdates
        Manager.CopyLocation = m_Location
        Manager.UseBackgroundTransfer = m_UseBackgroundTransfer
    End Sub

#Region "Events"
    Private Sub UpdatesSettings_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sMessage As String

        ' Paired with PopForm in the Closed handler.
        Manager.PushForm(Me)
        If m_upToDateAdvertising = True Then
            sMessage = String.Format("{0} {1}", Manager.Message("UpToDate"), Manager.Message("ConfigureTordezoUpdates"))
        Else
            sMessage = Manager.Message("ConfigureTordezoUpdates")
        End If
        Manager.ShowBalloon(sMessage, Manager("TordezoUpdates"))
        ' The order matters: the file values must overwrite the defaults set by InitSettings.
        InitSettings()
        LoadSettings()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Set before saving, so Display returns True even though the result is decided here.
        m_Result = True
        SaveSettings()
        Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_Result = False
        Close()
    End Sub

    Private Sub UpdatesSettings_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Closing runs for OK, Cancel and the window's close box alike. Any close with manual
        ' selected sets ShutDown.
        If rdbManual.Checked = True Then
            Manager.ShutDown = True
        End If

    End Sub

    Private Sub rdbManual_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbManual.CheckedChanged
        ' Although it handles rdbManual, this reads rdbUseAutoUpdate, so the notification group is
        ' enabled exactly when auto-update is checked.
        grpNotificationSettings.Enabled = rdbUseAutoUpdate.Checked
    End Sub

    Private Sub lnkAdvanced_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkAdvanced.LinkClicked
        Dim AdvDlg As UpdatesAdvancedOptions = New UpdatesAdvancedOptions
        AdvDlg.Display(m_CopyUpdates, m_Location, m_UseBackgroundTransfer)
        AdvDlg.Close()
        AdvDlg.Dispose()
        ' Re-syncs the download option from m_UseBackgroundTransfer after the Advanced dialog
        ' closes, and falls back to notify when background transfer is off.
        rdbDownload.Enabled = m_UseBackgroundTransfer
        If m_UseBackgroundTransfer = False Then
            rdbNotify.Checked = True
        End If

        Return
    End Sub

    Private Sub picLeft_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picLeft.MouseUp
        ' Only a right click with Shift alone matches, because ModifierKeys must equal Shift
        ' exactly. Shift+Ctrl does not trigger it.
        If e.Button = Windows.Forms.MouseButtons.Right AndAlso Control.ModifierKeys = Keys.Shift Then
            System.Windows.Forms.MessageBox.Show(String.Format("Tordezo.Updates Version {0} {1}Command Line: {2}", Application.ProductVersion, Environment.NewLine, Manager.GetArguments), "Tordezo.Updates", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
        End If
    End Sub

    Private Sub UpdatesSettings_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Manager.PopForm()
    End Sub

    Private Sub UpdatesSettings_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' A form shown fully transparent is made visible once it is activated.
        If Me.Opacity = 0 Then
            Me.Opacity = 100
        End If
    End Sub

#End Region

End Class
