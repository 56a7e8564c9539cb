Namespace Cylaza.Sysatro.CAS.Domain

    Public Class PhyFileBLL

        ''' <summary>The file categories whose ACTIVE flag is Active, as slno and Name.</summary>
        Public Function GetPhyFileCategory(ByVal Active As String, ByVal PtNo As String, ByVal SlNo As Integer, ByVal WithFiles As Boolean, ByVal OnlyMandatory As Boolean, ByVal Search As String) As DataTable
            Dim Db As New ClassDbFunctions
            Return Db.GetDataTable("SELECT SLNO AS slno, NAME AS Name FROM PHY_FILE_CATEGORY WHERE ACTIVE = @p0 ORDER BY SLNO", Active)
        End Function

    End Class

End Namespace
