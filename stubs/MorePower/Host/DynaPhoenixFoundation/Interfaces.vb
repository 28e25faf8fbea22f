' Stands in for the host's DynaPhoenixFoundation type library: the application, company and event
' interfaces through which MorePower's Features reads and writes the company parameters.
Public Interface _CPhoenixApp
    ReadOnly Property Company() As _CCompany
    ReadOnly Property Events() As _CPhoenixAppEvents
End Interface

Public Interface _CCompany
    Function GetParam(ByVal name As String, ByVal defaultValue As Object, Optional ByVal connection As Object = Nothing, Optional ByVal refresh As Boolean = False) As Object
    Sub SetParam(ByVal name As String, ByVal value As Object)
    Sub RemoveParam(ByVal name As String)
End Interface

Public Interface _CPhoenixAppEvents
    Sub RaiseRequestIsFeatureLicensed(ByVal featureID As Integer, ByRef approved As Boolean)
End Interface
