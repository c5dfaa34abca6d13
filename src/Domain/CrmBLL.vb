Imports System.Configuration
Imports System.Data
Imports Npgsql

Namespace Cylaza.Sysatro.CAS.Domain

    ''' <summary>
    ''' CRM data for the pages, read from the database named by the "CRM" connection string.
    ''' </summary>
    Public Class CrmBLL
        ''' <summary>
        ''' One row per sub-group, ordered by code, with AGENTSCOUNT the number of its agents.
        ''' </summary>
        Public Function GetSubGroups() As DataTable
            Dim dtSubGroups As New DataTable
            Using da As New NpgsqlDataAdapter("SELECT g.SG_CODE, g.SGC_DESC, g.SGC_DESCINFO, g.SGC_STATUS, COUNT(a.SG_CODE) AS AGENTSCOUNT " &
                                              "FROM CRM_SUBGROUPS g LEFT JOIN CRM_AGENTS a ON a.SG_CODE = g.SG_CODE " &
                                              "GROUP BY g.SG_CODE ORDER BY g.SG_CODE", ConfigurationManager.ConnectionStrings("CRM").ConnectionString)
                da.Fill(dtSubGroups)
            End Using
            Return dtSubGroups
        End Function
    End Class
End Namespace
