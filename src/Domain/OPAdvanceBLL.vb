Imports Npgsql

Namespace Cylaza.Sysatro.CAS.Domain

    ''' <summary>
    ''' Lists a hospital's discount authorities, code and description, ordered by description, as
    ''' upper-case columns through DataAccess.
    ''' </summary>
    Public Class OPAdvanceBLL

        Public Function GetDiscountAuthority(ByVal strHoCode As String) As DataTable
            Return GetDataTable("SELECT DA_CODE AS ""DA_CODE"", DAC_DESC AS ""DAC_DESC"" FROM DISCAUTHORITY WHERE HO_CODE = @HoCode ORDER BY DAC_DESC",
                                New NpgsqlParameter("HoCode", strHoCode))
        End Function

    End Class

End Namespace
