''' <summary>
''' A mobile quiz page that takes a user through a chain of forms: Form1 asks for a name, Form2 to
''' Form6 each pose one multiple-choice question, and Form7 shows the result. Each command handler
''' scores its question into Session("Score") and then sets ActiveForm to the next form. Form2's
''' handler sets the starting score, so the handlers after it rely on it having run first. The last
''' handler compares the total with the highest MaxScore stored in Userrecord, overwrites that
''' record when the total beats it, and reports who holds the top score.
''' </summary>
Public Class MobileWebForm1
    Inherits System.Web.UI.MobileControls.MobilePage

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    Private Sub InitializeComponent()
        Me.SqlDataAdapter1 = New System.Data.SqlClient.SqlDataAdapter()
        Me.SqlSelectCommand1 = New System.Data.SqlClient.SqlCommand()
        Me.SqlInsertCommand1 = New System.Data.SqlClient.SqlCommand()
        Me.SqlUpdateCommand1 = New System.Data.SqlClient.SqlCommand()
        Me.SqlDeleteCommand1 = New System.Data.SqlClient.SqlCommand()
        Me.SqlConnection1 = New System.Data.SqlClient.SqlConnection()
        Me.DataSet11 = New DataSet1()
        CType(Me.DataSet11, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'SqlDataAdapter1
        '
        Me.SqlDataAdapter1.DeleteCommand = Me.SqlDeleteCommand1
        Me.SqlDataAdapter1.InsertCommand = Me.SqlInsertCommand1
        Me.SqlDataAdapter1.SelectCommand = Me.SqlSelectCommand1
        Me.SqlDataAdapter1.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "userrecord", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("username", "username"), New System.Data.Common.DataColumnMapping("score", "score")})})
        Me.SqlDataAdapter1.UpdateCommand = Me.SqlUpdateCommand1
        '
        'SqlSelectCommand1
        '
        Me.SqlSelectCommand1.CommandText = "SELECT username, score FROM userrecord"
        Me.SqlSelectCommand1.Connection = Me.SqlConnection1
        '
        'SqlInsertCommand1
        '
        Me.SqlInsertCommand1.CommandText = "INSERT INTO userrecord(username, score) VALUES (@username, @score); SELECT userna" & _
        "me, score FROM userrecord WHERE (username = @Select_username)"
        Me.SqlInsertCommand1.Connection = Me.SqlConnection1
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@username", System.Data.SqlDbType.VarChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "username", System.Data.DataRowVersion.Current, Nothing))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@score", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "score", System.Data.DataRowVersion.Current, Nothing))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Select_username", System.Data.SqlDbType.VarChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "username", System.Data.DataRowVersion.Current, Nothing))
        '
        'SqlUpdateCommand1
        '
        Me.SqlUpdateCommand1.CommandText = "UPDATE userrecord SET username = @username, score = @score WHERE (username = @Ori" & _
        "ginal_username) AND (score = @Original_score); SELECT username, score FROM userre" & _
        "cord WHERE (username = @Select_username)"
        Me.SqlUpdateCommand1.Connection = Me.SqlConnection1
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@username", System.Data.SqlDbType.VarChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "username", System.Data.DataRowVersion.Current, Nothing))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@score", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "score", System.Data.DataRowVersion.Current, Nothing))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_username", System.Data.SqlDbType.VarChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "username", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_score", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "score", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Select_username", System.Data.SqlDbType.VarChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "username", System.Data.DataRowVersion.Current, Nothing))
        '
        'SqlDeleteCommand1
        '
        Me.SqlDeleteCommand1.CommandText = "DELETE FROM userrecord WHERE (username = @username) AND (score = @score)"
        Me.SqlDeleteCommand1.Connection = Me.SqlConnection1
        Me.SqlDeleteCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@username", System.Data.SqlDbType.VarChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "username", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlDeleteCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@score", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "score", System.Data.DataRowVersion.Original, Nothing))
        '
        'SqlConnection1
        '
        Me.SqlConnection1.ConnectionString = System.Configuration.ConfigurationManager.AppSettings("SqlConnection1.ConnectionString")
        '
        'DataSet11
        '
        Me.DataSet11.DataSetName = "DataSet1"
        Me.DataSet11.Locale = New System.Globalization.CultureInfo("en-US")
        Me.DataSet11.Namespace = "http://www.tempuri.org/DataSet1.xsd"
        CType(Me.DataSet11, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    ''' <summary>
    ''' This runs on every request, so SqlConnection1 and the adapter fields exist before any click
    ''' handler runs; CmdForm6_Click depends on SqlConnection1 having its connection string from app
    ''' settings.
    ''' </summary>
    Private Sub Page_Init(ByVal Sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#End Region

    Protected WithEvents LblWelcomeMsg As System.Web.UI.MobileControls.Label
    Protected WithEvents LblName As System.Web.UI.MobileControls.Label
    Protected WithEvents TxtEnterName As System.Web.UI.MobileControls.TextBox
    Protected WithEvents RequiredFieldValidator1 As System.Web.UI.MobileControls.RequiredFieldValidator
    Protected WithEvents BtnStart As System.Web.UI.MobileControls.Command
    Protected WithEvents Form2 As System.Web.UI.MobileControls.Form
    Protected WithEvents LblQuestion1Stem As System.Web.UI.MobileControls.Label
    Protected WithEvents RdForm2 As System.Web.UI.MobileControls.SelectionList
    Protected WithEvents CmdForm2 As System.Web.UI.MobileControls.Command
    Protected WithEvents Form3 As System.Web.UI.MobileControls.Form
    Protected WithEvents LblQuestion2Stem As System.Web.UI.MobileControls.Label
    Protected WithEvents RdForm3 As System.Web.UI.MobileControls.SelectionList
    Protected WithEvents cmdForm3 As System.Web.UI.MobileControls.Command
    Protected WithEvents LblQuestion4Stem As System.Web.UI.MobileControls.Label
    Protected WithEvents RdForm5 As System.Web.UI.MobileControls.SelectionList
    Protected WithEvents Form5 As System.Web.UI.MobileControls.Form
    Protected WithEvents CmdForm5 As System.Web.UI.MobileControls.Command
    Protected WithEvents Form4 As System.Web.UI.MobileControls.Form
    Protected WithEvents LblQuestion3Stem As System.Web.UI.MobileControls.Label
    Protected WithEvents RdForm4 As System.Web.UI.MobileControls.SelectionList
    Protected WithEvents CmdForm4 As System.Web.UI.MobileControls.Command
    Protected WithEvents Form6 As System.Web.UI.MobileControls.Form
    Protected WithEvents LblQuestion5Stem As System.Web.UI.MobileControls.Label
    Protected WithEvents RdForm6 As System.Web.UI.MobileControls.SelectionList
    Protected WithEvents CmdForm6 As System.Web.UI.MobileControls.Command
    Protected WithEvents Form7 As System.Web.UI.MobileControls.Form
    Protected WithEvents SqlConnection1 As System.Data.SqlClient.SqlConnection
    Protected WithEvents SqlCommand1 As System.Data.SqlClient.SqlCommand
    Protected WithEvents SqlDataAdapter1 As System.Data.SqlClient.SqlDataAdapter
    Protected WithEvents OleDbConnection1 As System.Data.OleDb.OleDbConnection
    Protected WithEvents SqlSelectCommand1 As System.Data.SqlClient.SqlCommand
    Protected WithEvents SqlInsertCommand1 As System.Data.SqlClient.SqlCommand
    Protected WithEvents SqlUpdateCommand1 As System.Data.SqlClient.SqlCommand
    Protected WithEvents SqlDeleteCommand1 As System.Data.SqlClient.SqlCommand
    Protected WithEvents DataSet11 As DataSet1
    Protected WithEvents LblDisplay As System.Web.UI.MobileControls.Label
    Protected WithEvents LblDisplay1 As System.Web.UI.MobileControls.Label
    Protected WithEvents cmdStartAgain As System.Web.UI.MobileControls.Command
    Protected WithEvents Form1 As System.Web.UI.MobileControls.Form


    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Put user code to initialize the page here

    End Sub
    Private Sub BtnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStart.Click
        ' IsValid includes RequiredFieldValidator1, so a blank name leaves the user on Form1 and
        ' no session value is written.
        If Page.IsValid() = True Then
            Session("UserName") = TxtEnterName.Text
            ActiveForm = Form2
        End If
    End Sub

    Private Sub CmdForm2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdForm2.Click
        ' Answers are scored by list position, so reordering RdForm2's items changes which answer
        ' earns points. Assigning 10 or 0 here, rather than adding, resets any total left from an
        ' earlier run.
        If RdForm2.SelectedIndex = 0 Then
            Session("Score") = 10
        Else
            Session("Score") = 0
        End If
        ActiveForm = Form3
    End Sub

    Private Sub cmdForm3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdForm3.Click

        ' The second question counts index 1 as correct. Session("Score") is an Object, so this
        ' addition is late-bound.
        If RdForm3.SelectedIndex = 1 Then
            Session("Score") = Session("Score") + 10
        End If
        ActiveForm = Form4
    End Sub

    Private Sub CmdForm4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdForm4.Click
        If RdForm4.SelectedIndex = 0 Then
            Session("Score") = Session("Score") + 10
        End If
        ActiveForm = Form5
    End Sub

    Private Sub CmdForm5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdForm5.Click
        If RdForm5.SelectedIndex = 0 Then
            Session("Score") = Session("Score") + 10
        End If
        ActiveForm = Form6
    End Sub

    Private Sub Form6_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Form6.Activate

    End Sub

    Private Sub CmdForm6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdForm6.Click
        ' The fifth and last question brings the total to at most 50, which is 5 questions at 10
        ' each.
        If RdForm6.SelectedIndex = 0 Then
            Session("Score") = Session("Score") + 10
        End If

        Dim SelectCmd As String, latestScore As Integer, MaxScore As Integer
        Dim Mytable As New DataSet
        Dim CommBuilder As SqlClient.SqlCommandBuilder
        ' Ties on the maximum return several rows, but only row 0 is read and possibly overwritten
        ' below.
        SelectCmd = "Select UserName , MaxScore from Userrecord where MaxScore = (select max(MaxScore) from UserRecord)"
        Dim DataAdapterObj As New SqlClient.SqlDataAdapter(SelectCmd, SqlConnection1)
        DataAdapterObj.Fill(Mytable)
        ' On an empty table a placeholder with score -1 is added, so any score of 0 or more beats
        ' it. Because that row is in the Added state, Update inserts it rather than updating. For
        ' example, an empty table and a score of 0 gives 0 > -1, so a new record is inserted.
        If Mytable.Tables(0).Rows.Count = 0 Then Mytable.Tables(0).Rows.Add(New Object() {"", -1})
        MaxScore = CType(Mytable.Tables(0).Rows(0).Item(1), Integer)
        Dim latestUser As String = CType(Mytable.Tables(0).Rows(0).Item(0), String)
        latestScore = CInt(Session("Score"))
        ' The comparison is strict, so a tie keeps the current holder: a stored 40 and a latest 40
        ' leave the record unchanged.
        If latestScore > MaxScore Then
            ' The adapter was built with only a select command; the builder derives the insert and
            ' update commands that Update needs from SelectCmd.
            CommBuilder = New SqlClient.SqlCommandBuilder(DataAdapterObj)
            ' The existing top record is changed in place, so the previous holder's name and score
            ' are replaced instead of being kept alongside.
            Mytable.Tables(0).Rows(0).Item(0) = Session("UserName")
            Mytable.Tables(0).Rows(0).Item(1) = latestScore
            DataAdapterObj.Update(Mytable)
            latestUser = CType(Session("UserName"), String)
            CommBuilder.Dispose()

        End If
        LblDisplay.Text = "Hi " + Session("UserName").ToString + ". Your score is " + Session("Score").ToString
        LblDisplay1.Text = "The highest score in this quiz was scored by " + latestUser

        SqlConnection1.Close()
        DataAdapterObj.Dispose()
        ActiveForm = Form7

    End Sub

    Private Sub cmdStartAgain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStartAgain.Click
        ' Session values are not cleared here; the first question's handler resets the score on
        ' the next run.
        ActiveForm = Form1
    End Sub

End Class
