''' <summary>
''' A report info that binds a second data source.
''' </summary>
Public Interface IMDIBinding
    Property Datasource2 As Object
End Interface
