Imports System.Configuration
Imports Cylaza.Sysatro.CAS.Domain
Imports Npgsql

Namespace Cylaza.Sysatro.CAS.Core

    ''' <summary>
    ''' Reads and writes the settings rows in PostgreSQL, through the connection string "CAS" of
    ''' web.config (schema: App_Data/schema.sql).
    ''' </summary>
    Public Class SettingsBLL

        ''' <summary>
        ''' Read when the instance is constructed, so a missing "CAS" entry fails there rather than
        ''' at the first query.
        ''' </summary>
        Private ReadOnly ConnectionString As String = ConfigurationManager.ConnectionStrings("CAS").ConnectionString

        ''' <summary>
        ''' The rows of one type ("D", "C", "S"), in DPN_ORDER order, with every column the page binds.
        ''' </summary>
        Public Function GetDiabeticPassportSettings(ByVal Type As String) As DataTable
            Dim dt As New DataTable
            ' The constant columns saved = 1 and removed = 0 let the page bind every loaded row as
            ' already stored and not deleted. The LEFT JOIN keeps rows that have no procedure,
            ' with pdc_desc NULL. dpn_slno breaks ties between equal orders, so the row order
            ' stays the same from one load to the next. The adapter opens and closes its own
            ' connection.
            Using da As New NpgsqlDataAdapter("SELECT dp.dpn_slno, dp.dpc_desc, dp.dgc_desc, dp.dpc_vitalfield, dp.dpn_order, dp.pd_code, pd.pdc_desc, 1 AS saved, 0 AS removed, " &
                                              "dp.dpc_resulttype, dp.dpc_fieldtype, dp.dpc_dropdowndata FROM diabetic_passport_master dp " &
                                              "LEFT JOIN procedure_master pd ON pd.pd_code = dp.pd_code WHERE dp.dpc_type = @type ORDER BY dp.dpn_order, dp.dpn_slno", ConnectionString)
                ' Passed as a parameter rather than joined into the SQL. A type with no rows gives
                ' an empty table, not an error.
                da.SelectCommand.Parameters.AddWithValue("type", Type)
                da.Fill(dt)
            End Using
            Return dt
        End Function

        ''' <summary>
        ''' Writes every row by its DPN_SLNO in one transaction. Returns False, with nothing written,
        ''' when the database refuses any row.
        ''' </summary>
        Public Function SaveDiabeticPassportMaster(ByVal lstDP As List(Of DisbeticPassport)) As Boolean
            Using cn As New NpgsqlConnection(ConnectionString)
                cn.Open()
                ' Every command below joins this transaction, so the rows are written together or
                ' not at all.
                Using tr As NpgsqlTransaction = cn.BeginTransaction()
                    Try
                        For Each dp As DisbeticPassport In lstDP
                            ' NULLIF stores an empty procedure code as NULL, which is how the LEFT
                            ' JOIN in GetDiabeticPassportSettings reads a row with no procedure. A
                            ' DPN_SLNO that matches no row updates nothing and raises no error.
                            Using cmd As New NpgsqlCommand("UPDATE diabetic_passport_master SET pd_code = NULLIF(@pd_code, ''), dpc_vitalfield = @vitalfield, dpn_order = @order, " &
                                                           "dpc_resulttype = @resulttype, dpc_fieldtype = @fieldtype, dpc_dropdowndata = @dropdowndata, us_code = @us_code WHERE dpn_slno = @slno", cn, tr)
                                cmd.Parameters.AddWithValue("pd_code", dp.PD_CODE)
                                cmd.Parameters.AddWithValue("vitalfield", dp.DPC_VITALFIELD)
                                cmd.Parameters.AddWithValue("order", dp.DPN_ORDER)
                                cmd.Parameters.AddWithValue("resulttype", dp.DPC_ResultType)
                                cmd.Parameters.AddWithValue("fieldtype", dp.DPC_FIELDTYPE)
                                cmd.Parameters.AddWithValue("dropdowndata", dp.DPC_DROPDOWNDATA)
                                cmd.Parameters.AddWithValue("us_code", dp.US_CODE)
                                cmd.Parameters.AddWithValue("slno", dp.DPN_SLNO)
                                cmd.ExecuteNonQuery()
                            End Using
                        Next
                        ' Reached only after every row has been updated. An empty list commits no
                        ' change and still returns True.
                        tr.Commit()
                        Return True
                    Catch ex As PostgresException
                        tr.Rollback()
                        Return False
                    End Try
                End Using
            End Using
        End Function

    End Class

End Namespace
