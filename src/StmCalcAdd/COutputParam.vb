''' <summary>
''' One output property: its names, its unit family and how it is shown. PropOutputParams holds
''' one per propertyEnum value.
''' </summary>
Friend Class COutputParam
    Friend ID As Integer
    Friend ObjType As Integer
    Friend AppDefault As Integer
    Friend CanBeSorted As Boolean
    Friend InputType As Boolean
    Friend TextOnlyOutput As Boolean
    Friend OutputGroup As Long
    Friend OutputCtrlName As String
    Friend VRText As String
    Friend Description As String
    Friend OutputCtrlNameENGLISH As String
    Friend HeaderTextENGLISH As String
    Friend VRTextENGLISH As String
    Friend UsesUnits As Boolean
    Friend Units As String
    Friend UnitType As Integer
    Friend TempUnits As String
    Friend GridColumn As Integer
    Friend DisplayOrder As Integer
    Friend TempDisplayOrder As Integer
    Friend HeaderText As String
End Class
