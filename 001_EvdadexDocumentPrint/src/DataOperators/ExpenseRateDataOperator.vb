Imports System.Configuration
Imports System.Data.Common
Imports System.Text
Imports Tortalix.Standard.BaseClass.DataOperation
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Logging
Imports Evdadex.DocumentPrint.Entities

Namespace DataOperators
''' <summary>
''' Class 経費料率
''' </summary>
Public Class ExpenseRateDataOperator
    Inherits DataOperator

    ''' <summary>
    ''' IsRecordToLog is set after the base constructor has run, so this value replaces whatever the
    ''' base assigned.
    ''' </summary>
    Friend Sub New(connectionName As String)
        MyBase.New(connectionName)
        Me.IsRecordToLog = False
    End Sub

    ''' <summary>
    ''' IsRecordToLog is set after the base constructor has run, so this value replaces whatever the
    ''' base assigned.
    ''' </summary>
    Friend Sub New(config As ConnectionStringSettings)
        MyBase.New(config)
        Me.IsRecordToLog = False
    End Sub


    ''' <summary>
    ''' Fill expense rate data
    ''' </summary>
    ''' <param name="data">Data will be filled to</param>
    ''' <param name="ent">Parameters</param>
    ''' <returns>Number of records</returns>
    Friend Function FillExpenserate(data As DataTable, ent As ExpenseRateEntity) As Integer
        ' The SQL text and its parameters are rebuilt on the shared SelectCommand before every
        ' fill. Both must be set together for the same query.
        Me.SelectCommand.CommandType = System.Data.CommandType.Text
        Me.SelectCommand.CommandText = Me.GetExpenserateCommandText(ent)
        SetExpenserateSQLParameter(Me.SelectCommand, ent)

        Dim count As Integer = 0
        Try
            ' data is passed ByVal, so a table created here never reaches the caller. In that case
            ' only the returned count is usable.
            If data Is Nothing Then
                data = New DataTable()
            ElseIf Me.DataTableClear Then
                data.Clear()
            End If
            count = MyBase.Fill(data)

        Catch ex As Exception
            ' Exception when Fill data from MySQL
            Logger.WriteError(ex, Me.SelectCommand)
            Throw ex
        End Try

        Return count
    End Function


    ''' <summary>
    ''' Get expense rate data
    ''' </summary>
    ''' <param name="ent">Parameters</param>
    ''' <returns>Data</returns>
    Friend Function GetExpenserateData(ent As ExpenseRateEntity) As DataTable
        Me.SelectCommand.CommandType = System.Data.CommandType.Text
        Me.SelectCommand.CommandText = Me.GetExpenserateCommandText(ent)
        SetExpenserateSQLParameter(Me.SelectCommand, ent)

        ' A new table is used on every call, so DataTableClear has no effect here. Fill's return
        ' value is not used.
        Dim data As DataTable = New DataTable()
        Try
            MyBase.Fill(data)

        Catch ex As Exception
            ' Exception when Fill data from MySQL
            Logger.WriteError(ex, Me.SelectCommand)
            Throw ex
        End Try

        Return data
    End Function


    ''' <summary>
    ''' Get count of expense rate data
    ''' </summary>
    ''' <param name="ent">Parameters</param>
    ''' <returns>Number of records</returns>
    Friend Function GetExpenserateDataCount(ent As ExpenseRateEntity) As Integer
        Dim result As Integer = 0
        Try
            ' Every matching row is fetched just to count it. The table is thrown away afterwards,
            ' and it is new, so DataTableClear does not matter.
            Dim data As New DataTable()
            result = Me.FillExpenserate(data, ent)
            data.Dispose()
        Catch ex As Exception
            Throw ex
        End Try

        Return result
    End Function


    ''' <summary>
    ''' Get command text of expense rate data
    ''' </summary>
    ''' <param name="ent">Parameters</param>
    ''' <returns>Command text</returns>
    Private Function GetExpenserateCommandText(ent As ExpenseRateEntity) As String
        Dim sql As New StringBuilder()

        ' Every condition is an equality except the date range, so several rows can come back when
        ' apply periods overlap.
        sql.Append(" Select * ")
        sql.Append(" From ma_expens_rate ")
        sql.Append(" Where ")
        sql.Append("    identity_id = ?IdentiyId ")
        sql.Append(" and work_division = ?WorkDivision ")
        sql.Append(" and type_number = ?TypeNumber ")
        sql.Append(" and costs_name_code = ?CostsNameCode ")
        sql.Append(" and division_number = ?DivisionNumber ")
        sql.Append(" and apply_date_start <= ?EffectiveDate ")
        sql.Append(" and apply_date_end >= ?EffectiveDate ")

        Return sql.ToString()
    End Function


    ''' <summary>
    ''' Set parameter of SQL command
    ''' </summary>
    ''' <param name="command">Command</param>
    ''' <param name="ent">Parameters</param>
    Private Sub SetExpenserateSQLParameter(ByRef command As DatabaseCommand, ent As ExpenseRateEntity)
        ' SelectCommand is shared by every query on this operator, so parameters left from the
        ' previous lookup are removed first. Without this, stale parameters would be sent with the
        ' new SQL.
        command.Parameters.Clear()
        command.Parameters.Add(New DatabaseParameter("@IdentiyId", DbDataType.Number) With {.Value = ent.IdentityId})
        command.Parameters.Add(New DatabaseParameter("@WorkDivision", DbDataType.Number) With {.Value = ent.WorkDivision})
        command.Parameters.Add(New DatabaseParameter("@TypeNumber", DbDataType.Number) With {.Value = ent.TypeNumber})
        command.Parameters.Add(New DatabaseParameter("@CostsNameCode", DbDataType.[String]) With {.Value = ent.CostsNameCode})
        command.Parameters.Add(New DatabaseParameter("@DivisionNumber", DbDataType.[String]) With {.Value = ent.DivisionNumber})
        ' A single parameter serves both ?EffectiveDate references in the SQL. The date range is
        ' inclusive at both ends. For example, a start of 100 and an end of 200 match effective
        ' values 100 through 200.
        command.Parameters.Add(New DatabaseParameter("@EffectiveDate", DbDataType.Number) With {.Value = ent.ExpensesCostsDate})
    End Sub


    ''' <summary>
    ''' Fill expense rate revision data
    ''' </summary>
    ''' <param name="data">Data will be filled to</param>
    ''' <param name="ent">Parameters</param>
    ''' <returns>Number of records</returns>
    Friend Function FillMaExpenseRateRevision(data As DataTable, ent As ExpenseRateEntity) As Integer
        Me.SelectCommand.CommandType = System.Data.CommandType.Text
        Me.SelectCommand.CommandText = Me.GetMaExpenseRateRevisionCommandText(ent)
        SetMaExpenseRateRevisionSQLParameter(Me.SelectCommand, ent)

        Dim count As Integer = 0
        Try
            ' data is passed ByVal, so a table created here never reaches the caller. In that case
            ' only the returned count is usable.
            If data Is Nothing Then
                data = New DataTable()
            ElseIf Me.DataTableClear Then
                data.Clear()
            End If
            count = MyBase.Fill(data)

        Catch ex As Exception
            ' Exception when Fill data from MySQL
            Logger.WriteError(ex, Me.SelectCommand)
            Throw ex
        End Try

        Return count
    End Function


    ''' <summary>
    ''' Get expense rate revision data
    ''' </summary>
    ''' <param name="ent">Parameters</param>
    ''' <returns>Data</returns>
    Friend Function GetMaExpenseRateRevisionData(ent As ExpenseRateEntity) As DataTable
        Me.SelectCommand.CommandType = System.Data.CommandType.Text
        Me.SelectCommand.CommandText = Me.GetMaExpenseRateRevisionCommandText(ent)
        SetMaExpenseRateRevisionSQLParameter(Me.SelectCommand, ent)

        Dim data As DataTable = New DataTable()
        Try
            MyBase.Fill(data)

        Catch ex As Exception
            ' Exception when Fill data from MySQL
            Logger.WriteError(ex, Me.SelectCommand)
            Throw ex
        End Try

        Return data
    End Function


    ''' <summary>
    ''' Get count of expense rate revision data
    ''' </summary>
    ''' <param name="ent">Parameters</param>
    ''' <returns>Number of records</returns>
    Friend Function GetMaExpenseRateRevisionDataCount(ent As ExpenseRateEntity) As Integer
        Dim result As Integer = 0
        Try
            ' Every matching row is fetched just to count it. The table is thrown away afterwards,
            ' and it is new, so DataTableClear does not matter.
            Dim data As New DataTable()
            result = Me.FillMaExpenseRateRevision(data, ent)
            data.Dispose()
        Catch ex As Exception
            Throw ex
        End Try

        Return result
    End Function


    ''' <summary>
    ''' Get command text of expense rate revision data
    ''' </summary>
    ''' <param name="ent">Parameters</param>
    ''' <returns>Command text</returns>
    Private Function GetMaExpenseRateRevisionCommandText(ent As ExpenseRateEntity) As String
        Dim sql As New StringBuilder()

        sql.Append(" Select * ")
        sql.Append(" From ma_expense_rate_revision ")
        sql.Append(" Where ")
        sql.Append("    identity_id = ?IdentiyId ")
        sql.Append(" and work_division = ?WorkDivision ")
        sql.Append(" and type_number = ?TypeNumber ")
        ' DivisionNumber must not be Nothing, because calling Equals on it would throw. An empty
        ' string drops the division filter, so rows for every division number match. This
        ' condition must stay identical to the one in SetMaExpenseRateRevisionSQLParameter, or the
        ' SQL and its parameters will not line up.
        If Not ent.DivisionNumber.Equals(String.Empty) Then
            sql.Append(" and division_number = ?DivisionNumber ")
        End If
        sql.Append(" and construction_type_number = ?ConstructionTypeNumber ")
        ' Inclusive at both ends, so a row whose apply_date_end equals the effective date still
        ' matches.
        sql.Append(" and apply_date_start <= ?EffectiveDate ")
        sql.Append(" and apply_date_end >= ?EffectiveDate ")

        Return sql.ToString()
    End Function


    ''' <summary>
    ''' Set parameter of SQL command
    ''' </summary>
    ''' <param name="command">Command</param>
    ''' <param name="ent">Parameters</param>
    Private Sub SetMaExpenseRateRevisionSQLParameter(ByRef command As DatabaseCommand, ent As ExpenseRateEntity)
        command.Parameters.Clear()
        command.Parameters.Add(New DatabaseParameter("@IdentiyId", DbDataType.Number) With {.Value = ent.IdentityId})
        command.Parameters.Add(New DatabaseParameter("@WorkDivision", DbDataType.Number) With {.Value = ent.WorkDivision})
        command.Parameters.Add(New DatabaseParameter("@TypeNumber", DbDataType.Number) With {.Value = ent.TypeNumber})
        ' Must mirror the check in GetMaExpenseRateRevisionCommandText: the parameter is added
        ' only when the SQL text references ?DivisionNumber.
        If Not ent.DivisionNumber.Equals(String.Empty) Then
            command.Parameters.Add(New DatabaseParameter("@DivisionNumber", DbDataType.[String]) With {.Value = ent.DivisionNumber})
        End If
        command.Parameters.Add(New DatabaseParameter("@ConstructionTypeNumber", DbDataType.[String]) With {.Value = ent.ConstructionTypeNumber})
        command.Parameters.Add(New DatabaseParameter("@EffectiveDate", DbDataType.Number) With {.Value = ent.ExpensesCostsDate})
    End Sub


    ''' <summary>
    ''' Fill expense rate revision data
    ''' </summary>
    ''' <param name="data">Data will be filled to</param>
    ''' <param name="applyDate">Apply Date</param>
    ''' <param name="shukyuFlg">Weekly holiday flag</param>
    ''' <returns>Number of records</returns>
    Friend Function FillWeeklyHolidayCorrectionRate(data As DataTable, applyDate As String, shukyuFlg As String) As Integer
        Me.SelectCommand.CommandType = System.Data.CommandType.Text
        Me.SelectCommand.CommandText = Me.GetWeeklyHolidayCorrectionRateCommandText(applyDate, shukyuFlg)
        SetWeeklyHolidayCorrectionRateSQLParameter(Me.SelectCommand, applyDate, shukyuFlg)

        Dim count As Integer = 0
        Try
            ' data is passed ByVal, so a table created here never reaches the caller. In that case
            ' only the returned count is usable.
            If data Is Nothing Then
                data = New DataTable()
            ElseIf Me.DataTableClear Then
                data.Clear()
            End If
            count = MyBase.Fill(data)

        Catch ex As Exception
            ' Exception when Fill data from MySQL
            Logger.WriteError(ex, Me.SelectCommand)
            Throw ex
        End Try

        Return count
    End Function


    ''' <summary>
    ''' Get expense rate revision data
    ''' </summary>
    ''' <param name="applyDate">Apply Date</param>
    ''' <param name="shukyuFlg">Weekly holiday flag</param>
    ''' <returns>Data</returns>
    Friend Function GetWeeklyHolidayCorrectionRateData(applyDate As String, shukyuFlg As String) As DataTable
        Me.SelectCommand.CommandType = System.Data.CommandType.Text
        Me.SelectCommand.CommandText = Me.GetWeeklyHolidayCorrectionRateCommandText(applyDate, shukyuFlg)
        SetWeeklyHolidayCorrectionRateSQLParameter(Me.SelectCommand, applyDate, shukyuFlg)

        Dim data As DataTable = New DataTable()
        Try
            MyBase.Fill(data)

        Catch ex As Exception
            ' Exception when Fill data from MySQL
            Logger.WriteError(ex, Me.SelectCommand)
            Throw ex
        End Try

        Return data
    End Function


    ''' <summary>
    ''' Get count of expense rate revision data
    ''' </summary>
    ''' <param name="applyDate">Apply Date</param>
    ''' <param name="shukyuFlg">Weekly holiday flag</param>
    ''' <returns>Number of records</returns>
    Friend Function GetWeeklyHolidayCorrectionRateDataCount(applyDate As String, shukyuFlg As String) As Integer
        Dim result As Integer = 0
        Try
            Dim data As New DataTable()
            result = Me.FillWeeklyHolidayCorrectionRate(data, applyDate, shukyuFlg)
            data.Dispose()
        Catch ex As Exception
            Throw ex
        End Try

        Return result
    End Function


    ''' <summary>
    ''' Get command text of expense rate revision data
    ''' </summary>
    ''' <param name="applyDate">Apply Date</param>
    ''' <param name="shukyuFlg">Weekly holiday flag</param>
    ''' <returns>Command text</returns>
    Private Function GetWeeklyHolidayCorrectionRateCommandText(applyDate As String, shukyuFlg As String) As String
        Dim sql As New StringBuilder()

        sql.Append("Select merr.* ")
        sql.Append("From ma_expense_rate_revision merr ")
        ' The literal identity_id restricts this lookup to one set of rows in
        ' ma_expense_rate_revision. It is fixed in the text, so no parameter is bound for it.
        sql.Append("Where identity_id = '5' ")
        ' This fragment has no trailing space. The SQL stays valid only because the next fragment
        ' begins with spaces.
        sql.Append("  And type_number = ?ShukyuFlg")
        sql.Append("  And apply_date_start <= ?ApplyDate ")
        sql.Append("  And apply_date_end >= ?ApplyDate ")
        ' type_number is fixed by the filter above, so the rows are in effect ordered by
        ' work_division alone.
        sql.Append("Order by work_division, type_number")

        Return sql.ToString()
    End Function


    ''' <summary>
    ''' Set parameter of SQL command
    ''' </summary>
    ''' <param name="command">Command</param>
    ''' <param name="applyDate">Apply Date</param>
    ''' <param name="shukyuFlg">Weekly holiday flag</param>
    Private Sub SetWeeklyHolidayCorrectionRateSQLParameter(ByRef command As DatabaseCommand, applyDate As String, shukyuFlg As String)
        command.Parameters.Clear()
        command.Parameters.Add(New DatabaseParameter("@ShukyuFlg", DbDataType.[String]) With {.Value = shukyuFlg})
        ' applyDate is bound as a string and compared against the apply_date columns. The range
        ' check is correct only if both sides use the same fixed-width form.
        command.Parameters.Add(New DatabaseParameter("@ApplyDate", DbDataType.[String]) With {.Value = applyDate})
    End Sub


    ''' <summary>
    ''' Fill expense rate revision data
    ''' </summary>
    ''' <param name="data">Data will be filled to</param>
    ''' <param name="applyDate">Apply Date</param>
    ''' <param name="ictFlg">ICT flag</param>
    ''' <returns>Number of records</returns>
    Friend Function FillIctCorrectionRate(data As DataTable, applyDate As String, ictFlg As String) As Integer
        Me.SelectCommand.CommandType = System.Data.CommandType.Text
        Me.SelectCommand.CommandText = Me.GetIctCorrectionRateCommandText(applyDate, ictFlg)
        SetIctCorrectionRateSQLParameter(Me.SelectCommand, applyDate, ictFlg)

        Dim count As Integer = 0
        Try
            ' data is passed ByVal, so a table created here never reaches the caller. In that case
            ' only the returned count is usable.
            If data Is Nothing Then
                data = New DataTable()
            ElseIf Me.DataTableClear Then
                data.Clear()
            End If
            count = MyBase.Fill(data)

        Catch ex As Exception
            ' Exception when Fill data from MySQL
            Logger.WriteError(ex, Me.SelectCommand)
            Throw ex
        End Try

        Return count
    End Function


    ''' <summary>
    ''' Get expense rate revision data
    ''' </summary>
    ''' <param name="applyDate">Apply Date</param>
    ''' <param name="ictFlg">ICT flag</param>
    ''' <returns>Data</returns>
    Friend Function GetIctCorrectionRateData(applyDate As String, ictFlg As String) As DataTable
        Me.SelectCommand.CommandType = System.Data.CommandType.Text
        Me.SelectCommand.CommandText = Me.GetIctCorrectionRateCommandText(applyDate, ictFlg)
        SetIctCorrectionRateSQLParameter(Me.SelectCommand, applyDate, ictFlg)

        Dim data As DataTable = New DataTable()
        Try
            MyBase.Fill(data)

        Catch ex As Exception
            ' Exception when Fill data from MySQL
            Logger.WriteError(ex, Me.SelectCommand)
            Throw ex
        End Try

        Return data
    End Function


    ''' <summary>
    ''' Get count of expense rate revision data
    ''' </summary>
    ''' <param name="applyDate">Apply Date</param>
    ''' <param name="ictFlg">ICT flag</param>
    ''' <returns>Number of records</returns>
    Friend Function GetIctCorrectionRateDataCount(applyDate As String, ictFlg As String) As Integer
        Dim result As Integer = 0
        Try
            Dim data As New DataTable()
            result = Me.FillIctCorrectionRate(data, applyDate, ictFlg)
            data.Dispose()
        Catch ex As Exception
            Throw ex
        End Try

        Return result
    End Function


    ''' <summary>
    ''' Get command text of expense rate revision data
    ''' </summary>
    ''' <param name="applyDate">Apply Date</param>
    ''' <param name="ictFlg">ICT flag</param>
    ''' <returns>Command text</returns>
    Private Function GetIctCorrectionRateCommandText(applyDate As String, ictFlg As String) As String
        Dim sql As New StringBuilder()

        sql.Append("Select merr.* ")
        sql.Append("From ma_expense_rate_revision merr ")
        ' The literal identity_id restricts this lookup to one set of rows in
        ' ma_expense_rate_revision. It is fixed in the text, so no parameter is bound for it.
        sql.Append("Where identity_id = '7' ")
        sql.Append("  And type_number = ?IctFlg")
        sql.Append("  And apply_date_start <= ?ApplyDate ")
        sql.Append("  And apply_date_end >= ?ApplyDate ")
        ' type_number is fixed by the filter above, so the rows are in effect ordered by
        ' work_division alone.
        sql.Append("Order by work_division, type_number ")

        Return sql.ToString()
    End Function


    ''' <summary>
    ''' Set parameter of SQL command
    ''' </summary>
    ''' <param name="command">Command</param>
    ''' <param name="applyDate">Apply Date</param>
    ''' <param name="ictFlg">ICT flag</param>
    Private Sub SetIctCorrectionRateSQLParameter(ByRef command As DatabaseCommand, applyDate As String, ictFlg As String)
        command.Parameters.Clear()
        command.Parameters.Add(New DatabaseParameter("@IctFlg", DbDataType.[String]) With {.Value = ictFlg})
        command.Parameters.Add(New DatabaseParameter("@ApplyDate", DbDataType.[String]) With {.Value = applyDate})
    End Sub

End Class
End Namespace
