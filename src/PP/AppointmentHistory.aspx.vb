''' <summary>
''' Code-behind for ~/PP/AppointmentHistory.aspx. It fills the Patient, Doctor and Hospital lists
''' and binds rptList to the appointments that match all three selections, newest first. The
''' controls are built and assigned by the page class, ASP.pp_appointmenthistory_aspx.
''' </summary>
Partial Public Class PPortal_AppointmentHistory
    Inherits System.Web.UI.Page

    Protected ScriptManager1 As ScriptManager
    Protected UpdateProgress1 As UpdateProgress
    Protected UpdatePanel1 As UpdatePanel
    Protected frmAppointmentHistory As HtmlForm
    Protected hidDocodes As HtmlInputHidden
    Protected WithEvents cmbPatient As DropDownList
    Protected WithEvents cmbDoctor As DropDownList
    Protected WithEvents cmbHospital As DropDownList
    Protected divHospital As HtmlGenericControl
    Protected divNoData As HtmlGenericControl
    Protected rptList As Repeater

    ''' <summary>
    ''' The appointments of the three selections. A selection of 0 is "All" and matches any row.
    ''' </summary>
    Private Const AppointmentsSql As String =
        "SELECT a.ptd_datetime AS Ptd_datetime, s.name AS SESSIONNAME, s.code AS SESSIONCODE," &
        " a.token AS TOKEN, d.name AS DOC_NAME, p.name AS PatientName, a.status AS Status" &
        " FROM appointments a JOIN patients p ON p.id = a.patient_id" &
        " JOIN doctors d ON d.id = a.doctor_id JOIN sessions s ON s.id = a.session_id" &
        " WHERE (@patient = 0 OR a.patient_id = @patient) AND (@doctor = 0 OR a.doctor_id = @doctor)" &
        " AND (@hospital = 0 OR a.hospital_id = @hospital) ORDER BY a.ptd_datetime DESC"

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        If Not IsPostBack Then
            FillList(cmbPatient, "SELECT id, name FROM patients ORDER BY name")
            FillList(cmbDoctor, "SELECT id, name FROM doctors ORDER BY name")
            FillList(cmbHospital, "SELECT id, name FROM hospitals ORDER BY name")
            BindList()
        End If
    End Sub

    Protected Sub cmbFilter_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbPatient.SelectedIndexChanged, cmbDoctor.SelectedIndexChanged, cmbHospital.SelectedIndexChanged
        BindList()
    End Sub

    ''' <summary>
    ''' Binds rptList to the appointments of the current selections. The no-data notice shows
    ''' only when none match.
    ''' </summary>
    Private Sub BindList()
        Dim table As New DataTable()
        Using connection As New MySqlConnection(ConnectionString)
            Dim command As New MySqlCommand(AppointmentsSql, connection)
            command.Parameters.AddWithValue("@patient", CInt(cmbPatient.SelectedValue))
            command.Parameters.AddWithValue("@doctor", CInt(cmbDoctor.SelectedValue))
            command.Parameters.AddWithValue("@hospital", CInt(cmbHospital.SelectedValue))
            Call New MySqlDataAdapter(command).Fill(table)
        End Using
        rptList.DataSource = table
        rptList.DataBind()
        divNoData.Visible = table.Rows.Count = 0
    End Sub

    ''' <summary>
    ''' Fills a filter list from a query of id and name, with "All" (value 0) first.
    ''' </summary>
    Private Sub FillList(ByVal list As DropDownList, ByVal sql As String)
        list.Items.Add(New ListItem("All", "0"))
        Using connection As New MySqlConnection(ConnectionString)
            connection.Open()
            Using reader As MySqlDataReader = New MySqlCommand(sql, connection).ExecuteReader()
                While reader.Read()
                    list.Items.Add(New ListItem(reader.GetString(1), reader.GetInt32(0).ToString()))
                End While
            End Using
        End Using
    End Sub

    Private Shared ReadOnly Property ConnectionString() As String
        Get
            Return ConfigurationManager.ConnectionStrings("PatientPortal").ConnectionString
        End Get
    End Property
End Class
