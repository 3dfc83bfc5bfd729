Namespace Cylaza.Mediware.CAS.Core

    ''' <summary>
    ''' Reads and closes admission requisitions in PostgreSQL, through the connection string "EMR"
    ''' of Web.config; App_Data/schema.sql holds the table.
    ''' </summary>
    Public Class IPAdmissionBLL

        Private Shared Function Connect() As Npgsql.NpgsqlConnection
            Dim connection As New Npgsql.NpgsqlConnection(Configuration.ConfigurationManager.ConnectionStrings("EMR").ConnectionString)
            connection.Open()
            Return connection
        End Function

        ''' <summary>
        ''' The open requisitions of hospital hoCode requested on the day of reqDate, of the given
        ''' type ("AdmissionRequest" or "OBRequest"), or of every type when type is "All".
        ''' </summary>
        Public Function GetAdmissionRequisition(ByVal type As String, ByVal hoCode As String, ByVal reqDate As DateTime) As DataTable
            Using connection = Connect(), command As New Npgsql.NpgsqlCommand(
                "SELECT vrd_date AS ""VRD_DATE"", pt_no AS ""PT_NO"", ptc_ptname AS ""PTC_PTNAME"", referred_to AS ""RefferedTo"", " &
                "referred_by AS ""RefferedBy"", vrd_visitdate AS ""VRD_VISITDATE"", vrc_remarks AS ""VRC_REMARKS"", " &
                "vrc_closeduscode AS ""VRC_CLOSEDUSCODE"", vrq_slno AS ""VRQ_SLNO"" FROM ip_admission_requisition " &
                "WHERE ho_code = @hoCode AND vrd_date >= @day AND vrd_date < @day + interval '1 day' AND vrc_close <> 'Y' " &
                "AND (@type = 'All' OR vrq_type = @type) ORDER BY vrd_date, vrq_slno", connection)
                command.Parameters.AddWithValue("hoCode", hoCode)
                command.Parameters.AddWithValue("day", reqDate.Date)
                command.Parameters.AddWithValue("type", type)
                Dim table As New DataTable
                table.Load(command.ExecuteReader())
                Return table
            End Using
        End Function

        ''' <summary>
        ''' Closes each listed requisition (by VRQ_SLNO) in one transaction: True when rows were
        ''' updated, False when there were none to update.
        ''' </summary>
        Public Function UpdateAdmissionRequisition(ByVal requisitions As List(Of Domain.AdmissionRequisitionDto)) As Boolean
            Dim updated As Integer = 0
            Using connection = Connect(), transaction = connection.BeginTransaction()
                For Each requisition In requisitions
                    Using command As New Npgsql.NpgsqlCommand("UPDATE ip_admission_requisition SET vrc_close = @close, vrc_closeduscode = @user, " &
                                                              "vrc_closeddate = @closedDate WHERE vrq_slno = @slno", connection, transaction)
                        command.Parameters.AddWithValue("close", requisition.VRC_CLOSE)
                        command.Parameters.AddWithValue("user", requisition.VRC_CLOSEDUSCODE)
                        command.Parameters.AddWithValue("closedDate", requisition.CLOSEDDATE)
                        command.Parameters.AddWithValue("slno", requisition.VRQ_SLNO)
                        updated += command.ExecuteNonQuery()
                    End Using
                Next
                transaction.Commit()
            End Using
            Return updated > 0
        End Function

    End Class

End Namespace
