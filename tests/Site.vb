''' <summary>
''' The site as the start command runs it: its address, its settings and database (read from
''' src/Web.config), and the requisitions that a test puts into it.
''' </summary>
Module Site
    Public ReadOnly Root As String = FindRoot(AppContext.BaseDirectory)
    Private ReadOnly Config As XDocument = XDocument.Load(IO.Path.Combine(Root, "src", "Web.config"))
    Public ReadOnly HoCode As String = Setting("SignIn.HoCode")
    Public ReadOnly UserCode As String = Setting("SignIn.UserCode")
    Public ReadOnly LogFile As String = IO.Path.Combine(Root, "src", "App_Data", "ErrorLog.txt")

    Private Function FindRoot(folder As String) As String
        Return If(IO.File.Exists(IO.Path.Combine(folder, "src", "Web.config")), folder, FindRoot(IO.Path.GetDirectoryName(folder.TrimEnd("/"c))))
    End Function

    Private Function Setting(key As String) As String
        Return Config...<appSettings>.<add>.Single(Function(a) a.@key = key).@value
    End Function

    ''' <summary>The page's address for a day (vdate dd/MM/yyyy; Nothing gives an empty vdate).</summary>
    Public Function PageUrl(day As Date?) As String
        Return $"http://127.0.0.1:{If(Environment.GetEnvironmentVariable("PORT"), "8080")}/IP/AdmissionRequisition.aspx?vdate={day?.ToString("dd'/'MM'/'yyyy")}"
    End Function

    ''' <summary>Runs SQL with the values as @p0, @p1 ... and returns the first value it reads, as text.</summary>
    Public Function Scalar(sql As String, ParamArray values As Object()) As String
        Using connection As New Npgsql.NpgsqlConnection(Config...<connectionStrings>.<add>.@connectionString)
            connection.Open()
            Using command As New Npgsql.NpgsqlCommand(sql, connection)
                For i = 0 To values.Length - 1
                    command.Parameters.AddWithValue("p" & i, values(i))
                Next
                Return Convert.ToString(command.ExecuteScalar())
            End Using
        End Using
    End Function

    ''' <summary>Removes every requisition of that day, so that a test owns it.</summary>
    Public Function FreshDay(day As Date) As Date
        Scalar("DELETE FROM ip_admission_requisition WHERE vrd_date >= @p0 AND vrd_date < @p0 + interval '1 day'", day)
        Return day
    End Function

    ''' <summary>Puts a requisition in and returns its serial number.</summary>
    Public Function AddRequisition(hoCode As String, type As String, requested As Date, name As String,
                                   Optional remarks As String = "", Optional close As String = "N") As Integer
        Return CInt(Scalar("INSERT INTO ip_admission_requisition (ho_code, vrq_type, vrd_date, vrd_visitdate, pt_no, ptc_ptname, " &
                           "referred_to, referred_by, vrc_remarks, vrc_close) VALUES (@p0, @p1, @p2, @p2, 'P-' || @p3, @p3, 'Dr To', " &
                           "'Dr By', @p4, @p5) RETURNING vrq_slno", hoCode, type, requested, name, remarks, close))
    End Function
End Module
