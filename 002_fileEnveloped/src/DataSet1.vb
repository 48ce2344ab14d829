''' <summary>
''' The report form's data set: DataTable1 holds one row per checked file.
''' </summary>
Public Class DataSet1
    Inherits DataSet

    Public Sub New()
        Tables.Add("DataTable1").Columns.AddRange({New DataColumn("FileName"), New DataColumn("Result")})
    End Sub
End Class
