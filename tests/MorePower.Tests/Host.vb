Imports Janus.Windows.GridEX
Imports Tordezo.Accounting.Foundation
Imports Tordezo.Foundation

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>The host's side, as the accounting program joins MorePower, on a fresh data folder per test.</summary>
Friend Module Host
    Friend Const FormA As String = "{6F1C2A10-0000-4000-8000-00000000000A}"
    Friend Const FormB As String = "{6F1C2A10-0000-4000-8000-00000000000B}"

    ' Installed edition Base: 56 (Startup) and 57, 65 (Base) are free, 62 (Deluxe, licensable) and 120
    ' (Gold) are not.
    Private Const Sample As String =
        "<Features VersionID=""3.3"">" &
        "<Feature ID=""56"" version=""3.1"" Edition=""2"" EditionOption=""0"" ExpertiseLevel=""0"" CantDeactivate=""1"" Name=""Letters"" Category=""Customers"" Description=""d"" HelpContextID=""5601"" FeatureGUID=""""><Forms><Form GUID=""" & FormA & """/></Forms></Feature>" &
        "<Feature ID=""57"" version=""3.1"" Edition=""3"" EditionOption=""0"" ExpertiseLevel=""1"" CantDeactivate=""0"" Name=""Envelopes"" Category=""Customers"" Description=""d"" HelpContextID=""5701"" FeatureGUID=""""><Forms><Form GUID=""" & FormB & """/></Forms></Feature>" &
        "<Feature ID=""65"" version=""3.2"" Edition=""3"" EditionOption=""0"" ExpertiseLevel=""1"" CantDeactivate=""0"" Name=""Terms"" Category=""Sales"" Description=""d"" HelpContextID=""6501"" FeatureGUID=""""/>" &
        "<Feature ID=""62"" version=""3.2"" Edition=""4"" EditionOption=""0"" ExpertiseLevel=""2"" CantDeactivate=""0"" Name=""Price levels"" Category=""Sales"" Description=""d"" HelpContextID=""6201"" FeatureGUID=""{A1D1E8B2-62AA-4C3B-9D10-000000000062}""/>" &
        "<Feature ID=""120"" version=""3.3"" Edition=""5"" EditionOption=""0"" ExpertiseLevel=""2"" CantDeactivate=""0"" Name=""Multi-currency"" Category=""Accounting"" Description=""d"" HelpContextID=""12001"" FeatureGUID=""""/>" &
        "</Features>"

    ''' <summary>What ShowMessage was asked to show since Open.</summary>
    Friend Messages As List(Of String)
    ''' <summary>The answer ShowMessage gives.</summary>
    Friend Answer As DialogResult

    Sub New()
        ' A fault inside a dialog fails the test instead of waiting on the error dialog.
        System.Windows.Forms.Application.SetUnhandledExceptionMode(UnhandledExceptionMode.ThrowException)
    End Sub

    Friend Sub Open()
        Dim folder As String = Path.Combine(Path.GetTempPath(), "morepower-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        File.WriteAllText(Path.Combine(folder, "MorePowerFeatures.xml"), Sample)
        Application.Open(folder)
        Messages = New List(Of String)
        Answer = DialogResult.OK
        Instances.Application.MessageHandler = Function(text, buttons)
                                                   Messages.Add(text)
                                                   Return Answer
                                               End Function
        Billing.Paid = False
        Fault = Nothing
    End Sub

    Friend Function Text(ByVal id As String) As String
        Return Instances.Resources.GetText(id, "Accounting")
    End Function

    ''' <summary>The stored company parameters, "name=value" sorted by name.</summary>
    Friend Function Params() As String()
        Dim result As New List(Of String)
        Using command As Data.IDbCommand = Instances.Application.Database.GetNewCommandObject("SELECT ParamName, ParamValue FROM DynaPhoenixParams ORDER BY ParamName")
            Using reader As Data.IDataReader = command.ExecuteReader()
                While reader.Read()
                    result.Add(reader.GetString(0) & "=" & reader.GetString(1))
                End While
            End Using
        End Using
        Return result.ToArray()
    End Function

    ''' <summary>What went wrong in a user's step; the form is closed so that the test ends.</summary>
    Friend Fault As Exception

    ''' <summary>Runs what the user does once the form is on screen.</summary>
    Friend Sub WhenShown(ByVal form As Form, ByVal user As Action)
        AddHandler form.Shown, Sub() form.BeginInvoke(Sub()
                                                          Try
                                                              user()
                                                          Catch e As Exception
                                                              Fault = e
                                                              For Each open As Form In System.Windows.Forms.Application.OpenForms.Cast(Of Form)().ToList()
                                                                  open.Close()
                                                              Next
                                                          End Try
                                                      End Sub)
    End Sub

    Friend Function Find(Of T As Control)(ByVal form As Form, ByVal name As String) As T
        Return CType(form.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>The IDs of the features the manager's grid is bound to.</summary>
    Friend Function Shown(ByVal form As Form) As String
        Return String.Join(";", CType(Find(Of GridEX)(form, "FeaturesGrid").DataSource, Microsoft.VisualBasic.Collection).Cast(Of Feature)().Select(Function(f) CInt(f.ID).ToString()))
    End Function

    ''' <summary>Selects the feature's row in the manager's grid and returns the grid.</summary>
    Friend Function [Select](ByVal form As Form, ByVal id As Integer) As GridEX
        Dim grid As GridEX = Find(Of GridEX)(form, "FeaturesGrid")
        For i As Integer = 0 To grid.RowCount - 1
            grid.Row = i
            If grid.GetRow().RowType = RowType.Record AndAlso CInt(CType(grid.GetRow().DataRow, Feature).ID) = id Then Return grid
        Next
        Throw New ArgumentException("no row for feature " & id)
    End Function

    ''' <summary>Clicks the check box of the feature's row in the manager's grid, as the user does.</summary>
    Friend Sub Tick(ByVal form As Form, ByVal id As Integer)
        Dim grid As GridEX = [Select](form, id)
        Dim click As New DataGridViewCellMouseEventArgs(grid.Columns("Enabled").Index, grid.CurrentRow.Index, 5, 5, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
        GetType(DataGridView).GetMethod("OnCellMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grid, {click})
    End Sub

    ''' <summary>Does what the user does in each dialog of type T that opens while the result is not disposed.</summary>
    Friend Function Answering(Of T As Form)(ByVal user As Action(Of T)) As IDisposable
        Dim seen As New Dictionary(Of Form, Date)
        Dim answered As New List(Of Form)
        Dim answer As Action(Of Form) = Sub(open)
                                            If answered.Contains(open) Then Return
                                            answered.Add(open)
                                            user(CType(open, T))
                                        End Sub
        Dim timer As New Timer With {.Interval = 50}
        ' A dialog is answered from its own loop once it is shown; one whose Shown went before is answered after a second.
        AddHandler timer.Tick, Sub()
                                   For Each open As Form In System.Windows.Forms.Application.OpenForms.Cast(Of Form)().ToList()
                                       If Not (TypeOf open Is T AndAlso open.Visible) OrElse answered.Contains(open) Then Continue For
                                       If Not seen.ContainsKey(open) Then
                                           seen(open) = Date.Now
                                           AddHandler open.Shown, Sub() open.BeginInvoke(Sub() answer(open))
                                       ElseIf (Date.Now - seen(open)).TotalSeconds > 1 Then
                                           answer(open)
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Return timer
    End Function

    Friend Sub Click(ByVal form As Form, ByVal button As String)
        Find(Of Button)(form, button).PerformClick()
    End Sub
End Module

''' <summary>A test on a fresh host; a user step that failed inside a dialog fails the test.</summary>
Public MustInherit Class HostTest
    Implements IDisposable

    Protected Sub New()
        Host.Open()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Instances.Application.Path, True)
        If Fault IsNot Nothing Then Throw New InvalidOperationException("a user step failed", Fault)
    End Sub
End Class
