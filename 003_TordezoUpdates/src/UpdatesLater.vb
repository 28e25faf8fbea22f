''' <summary>
''' Shows a modal dialog asking when to be reminded about updates. Display returns True only when OK
''' stores the chosen delay in Manager.NextDelay. Load pushes the form onto Manager and Closed pops
''' it.
''' </summary>
Public Class UpdatesLater

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Stays False unless OK is clicked, so Cancel or closing the window makes Display return
    ''' False.
    ''' </summary>
    Private m_Result As Boolean

    Public Function Display() As Boolean
        ShowDialog()
        Return m_Result
    End Function

    Private Sub FillCombo()
        With cboRemindMe.Items
            ' Delays are in milliseconds: 1800000 / 60000 = 30 minutes, and 86400000 is 24 hours.
            .Add(New RemindItem(Manager("In30Minutes"), 1800000))
            .Add(New RemindItem(Manager("InOneHour"), 3600000))
            .Add(New RemindItem(Manager("InTwoHours"), 7200000))
            .Add(New RemindItem(Manager("InThreeHours"), 10800000))
            .Add(New RemindItem(Manager("InFourHours"), 14400000))
            .Add(New RemindItem(Manager("Tomorrow"), 86400000))
        End With

        ' Preselecting the first item keeps SelectedItem set, which the cast in btnOK_Click relies
        ' on.
        cboRemindMe.SelectedIndex = 0
    End Sub

    Private Sub UpdatesLater_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Manager.PushForm(Me)
        FillCombo()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Manager.NextDelay = DirectCast(cboRemindMe.SelectedItem, RemindItem).Value
        m_Result = True
        Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Close()
    End Sub

    ''' <summary>
    ''' Closed follows every close path, so each PushForm in Load is matched by one PopForm.
    ''' </summary>
    Private Sub UpdatesLater_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Manager.PopForm()
    End Sub
End Class
