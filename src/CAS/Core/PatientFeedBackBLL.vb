Imports System.Configuration
Imports Cylaza.Mediware.CAS.Domain
Imports Npgsql

Namespace Cylaza.Mediware.CAS.Core
    Public Class PatientFeedBackBLL

        Private Const AgeColumns As String = "EXTRACT(YEAR FROM AGE(@visitDate, PATIENT.PTD_DOB))::int AS PTN_YEARAGE, " &
            "EXTRACT(MONTH FROM AGE(@visitDate, PATIENT.PTD_DOB))::int AS PTN_MONTHAGE, " &
            "EXTRACT(DAY FROM AGE(@visitDate, PATIENT.PTD_DOB))::int AS PTN_DAYAGE, "

        ''' <summary>
        ''' Each call opens a new connection from the CAS connection string; the caller must dispose
        ''' it.
        ''' </summary>
        Private Shared Function OpenConnection() As NpgsqlConnection
            Dim con As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("CAS").ConnectionString)
            con.Open()
            Return con
        End Function

        ''' <summary>
        ''' Loads every row into a DataTable and closes the connection before returning, so the
        ''' table is used disconnected.
        ''' </summary>
        Private Shared Function GetTable(sql As String, ParamArray parameters() As NpgsqlParameter) As DataTable
            Dim dt As New DataTable
            Using con = OpenConnection(), cmd As New NpgsqlCommand(sql, con)
                cmd.Parameters.AddRange(parameters)
                Using reader = cmd.ExecuteReader()
                    dt.Load(reader)
                End Using
            End Using
            Return dt
        End Function

        ''' <summary>
        ''' Returns the first column of the first row; the SQL takes no parameters, so any values
        ''' are already in the text.
        ''' </summary>
        Private Shared Function GetScalar(sql As String) As Object
            Using con = OpenConnection(), cmd As New NpgsqlCommand(sql, con)
                Return cmd.ExecuteScalar()
            End Using
        End Function

        ''' <summary>
        ''' The condition follows the table name directly, so it must start with WHERE or be empty;
        ''' the count comes back as text such as "0".
        ''' </summary>
        Public Function GetFeedBackCount(condition As String) As String
            Return GetScalar("SELECT COUNT(*) FROM PF_FEEDBACK " & condition).ToString()
        End Function

        ''' <summary>
        ''' Only active ranks, highest value first; a condition must begin with AND. The page reads
        ''' PFC_DESC and PFN_VALUE by index 1 and 3, so this column order matters.
        ''' </summary>
        Public Function GetRanks(condition As String) As DataTable
            Return GetTable("SELECT PFN_SLNO, PFC_DESC, PFC_STATUS, PFN_VALUE FROM PF_RANK WHERE PFC_STATUS = 'Y' " & condition & " ORDER BY PFN_VALUE DESC")
        End Function

        ''' <summary>
        ''' Counts active ranks worth more than zero; Save multiplies this by the number of answers
        ''' to get the PSI divisor.
        ''' </summary>
        Public Function GetRanksCnt() As Integer
            Return CInt(GetScalar("SELECT COUNT(*) FROM PF_RANK WHERE PFC_STATUS = 'Y' AND PFN_VALUE > 0"))
        End Function

        ''' <summary>
        ''' The condition goes after WHERE 1 = 1, so it must begin with AND. Left joins keep an
        ''' admission with no doctor or bed, and a stay with no discharge gets an empty
        ''' DischargeDate.
        ''' </summary>
        Public Function GetInPatientListFrontDesk(visitDate As Date, condition As String) As DataTable
            Return GetTable("SELECT IPADMISS.IP_NO, PATIENT.PT_NO, PATIENT.PTC_PTNAME AS PatientName, PATIENT.PTC_SEX, " & AgeColumns &
                "TO_CHAR(IPADMISS.IPD_DATE, 'DD/MM/YYYY') AS AdmitDate, COALESCE(TO_CHAR(IPADMISS.IPD_DISC, 'DD/MM/YYYY'), '') AS DischargeDate, " &
                "DOCTOR.DOC_NAME AS DoctorName, BED.BDC_NO AS BedNo, BED.BDC_ROOMTYPE AS RoomType " &
                "FROM IPADMISS JOIN PATIENT ON PATIENT.PT_NO = IPADMISS.PT_NO LEFT JOIN DOCTOR ON DOCTOR.DO_CODE = IPADMISS.DO_CODE " &
                "LEFT JOIN BED ON BED.BD_CODE = IPADMISS.BD_CODE WHERE 1 = 1 " & condition,
                New NpgsqlParameter("visitDate", visitDate))
        End Function

        ''' <summary>
        ''' Same shape as the in-patient list but from visit records, adding the consulting room and
        ''' contact person; the condition must begin with AND.
        ''' </summary>
        Public Function GetOutPatientList(visitDate As Date, condition As String) As DataTable
            Return GetTable("SELECT PATIENT.PT_NO, PATIENT.PTC_PTNAME AS PatientName, PATIENT.PTC_SEX, " & AgeColumns &
                "TO_CHAR(VISITDETL.VSD_DATE, 'DD/MM/YYYY') AS VSD_DATE, DOCTOR.DOC_NAME AS DoctorName, CONSROOM.CRC_DESC, VISITDETL.VSC_CONTACTPERSON " &
                "FROM VISITDETL JOIN PATIENT ON PATIENT.PT_NO = VISITDETL.PT_NO LEFT JOIN DOCTOR ON DOCTOR.DO_CODE = VISITDETL.DO_CODE " &
                "LEFT JOIN CONSROOM ON CONSROOM.CR_CODE = VISITDETL.CR_CODE WHERE 1 = 1 " & condition,
                New NpgsqlParameter("visitDate", visitDate))
        End Function

        ' userCode and ptNo do not narrow the questions.
        Public Function GetFeedBackFormMaster(condition As String, patientType As String, userCode As String, ptNo As String) As DataTable
            ' The condition sits straight after WHERE, so it must be non-empty and must not start
            ' with AND. Questions for the given patient type or for both ('B') are kept, ordered
            ' so each group's and subgroup's rows come together.
            Return GetTable("SELECT C.PFOP_SLNO, C.GR_CODE, C.SG_CODE, G.GRC_DESC, S.SGC_DESC, C.PFC_OPTION " &
                "FROM FB_FORM A JOIN FB_FORMDETL B ON B.FB_SLNO = A.FB_SLNO JOIN PF_OPTION C ON C.PFOP_SLNO = B.PFOP_SLNO " &
                "JOIN FB_GROUP G ON G.GR_CODE = C.GR_CODE JOIN FB_SUBGROUP S ON S.SG_CODE = C.SG_CODE " &
                "WHERE " & condition & " AND C.PFC_PTTYPE IN (@patientType, 'B') ORDER BY C.GR_CODE, C.SG_CODE, C.PFOP_SLNO",
                New NpgsqlParameter("patientType", patientType))
        End Function

        Public Sub InsertFeedBackDetails(dto As PFeedBackDto)
            ' The header update, removal of old answers and insertion of new ones share one
            ' transaction; any exception leaves the using block without a commit, so nothing is
            ' changed.
            Using con = OpenConnection(), tran = con.BeginTransaction()
                Using cmd As New NpgsqlCommand("UPDATE PF_FEEDBACK SET PFN_PSI = @psi, PFC_ENTRYUSER = @user, PFC_HOCODE = @hoCode, PFB_CANCELED = @canceled WHERE PFB_SLNO = @slNo", con, tran)
                    cmd.Parameters.AddWithValue("psi", dto.PSI)
                    cmd.Parameters.AddWithValue("user", dto.EntryUser)
                    cmd.Parameters.AddWithValue("hoCode", dto.HoCode)
                    cmd.Parameters.AddWithValue("canceled", If(dto.CancelledStatus, "Y", "N"))
                    cmd.Parameters.AddWithValue("slNo", dto.FeedBackSlNo)
                    ' A serial number with no header row stops the save here, before any answer is
                    ' touched.
                    If cmd.ExecuteNonQuery() = 0 Then Throw New InvalidOperationException("Feedback record " & dto.FeedBackSlNo & " not found.")
                End Using
                ' Old answers are removed first, so saving the same feedback again replaces its
                ' answers instead of adding to them.
                Using cmd As New NpgsqlCommand("DELETE FROM PF_FEEDBACKDETL WHERE PFB_SLNO = @slNo", con, tran)
                    cmd.Parameters.AddWithValue("slNo", dto.FeedBackSlNo)
                    cmd.ExecuteNonQuery()
                End Using
                For Each detl In dto.FeedBackList
                    ' The insert has no column list, so the values must match the table's column
                    ' order.
                    Using cmd As New NpgsqlCommand("INSERT INTO PF_FEEDBACKDETL VALUES (@slNo, @option, @group, @subGroup, @answer, @action, @remarks)", con, tran)
                        cmd.Parameters.AddWithValue("slNo", dto.FeedBackSlNo)
                        cmd.Parameters.AddWithValue("option", detl.OptionSlNo)
                        cmd.Parameters.AddWithValue("group", detl.GroupId)
                        cmd.Parameters.AddWithValue("subGroup", detl.SubGroupId)
                        cmd.Parameters.AddWithValue("answer", detl.AnswerValue)
                        cmd.Parameters.AddWithValue("action", detl.ActionReq)
                        cmd.Parameters.AddWithValue("remarks", detl.Remarks)
                        cmd.ExecuteNonQuery()
                    End Using
                Next
                tran.Commit()
            End Using
        End Sub

    End Class
End Namespace
