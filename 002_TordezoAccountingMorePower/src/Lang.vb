' Holds identifiers used to look up localized text: Project names the text set passed when
' initializing forms, and the other constants are numeric string ids for individual messages and
' labels used within this assembly.
Option Explicit On
Option Strict On
Option Infer Off

''' <summary>
''' Represents common language ids.
''' </summary>
Public Class Lang
    Friend Const Project As String = "Accounting"


    Friend Const MustCalculatePrice As String = "507"
    Friend Const RestartAppToContinueWithTrial As String = "508"
    Friend Const RestartAppToContinueWithTrialEditionWarning As String = "509"

    Friend Const CannotDeactivateFeature As String = "525"
    Friend Const CannotToggleFeatureNotPowerUser As String = "526"
    Friend Const Free As String = "534"
    Friend Const Include As String = "535"
    Friend Const ToVerify As String = "536"
    Friend Const SaveConflict As String = "538"
    Friend Const CannotToggleFeatureAccountantCopy As String = "539"
End Class
