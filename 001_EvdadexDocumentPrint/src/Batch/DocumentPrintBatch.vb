' Runs one spreadsheet report print chosen by the argument list. Start has InitializeLocal
' validate the arguments through CheckParameter and copy them into the private fields, then picks
' a print helper by the template name in argument 4. Argument 5 carries an input year for the
' E0001 template and a positive breakdown ID for the others, so validation and parsing both branch
' on that name. Failures are logged and reported as exit code -2.
Imports Tortalix.Standard.Logging
Imports Tortalix.Standard.Data
Imports Tortalix.Standard.Utilities
Imports Tortalix.Standard.Controls

Namespace Batch
    Public Class DocumentPrintBatch
        Inherits Tortalix.Standard.BaseClass.Batch.ApplicationBatch

        ''' <summary>
        ''' 帳票ID
        ''' </summary>
        ''' <remarks></remarks>
        Private _documentId As String = String.Empty

        ''' <summary>
        ''' 積算区分ID
        ''' </summary>
        ''' <remarks></remarks>
        Private _estimateDivision As String = String.Empty

        ''' <summary>
        ''' 積算種別ID
        ''' </summary>
        ''' <remarks></remarks>
        Private _estimateType As String = String.Empty

        ''' <summary>
        ''' 工事番号
        ''' </summary>
        ''' <remarks></remarks>
        Private _constructionNumber As String = String.Empty

        ''' <summary>
        ''' 施工内訳表ID
        ''' </summary>
        ''' <remarks></remarks>
        Private _breakdownId As Integer = 0

        ''' <summary>
        ''' 科目ID
        ''' </summary>
        ''' <remarks></remarks>
        Private _accountId As String = String.Empty

        ''' <summary>
        ''' 入力年度
        ''' </summary>
        ''' <remarks></remarks>
        Private _expenseYear As Integer = 0

        ''' <summary>
        ''' バッチスタート処理
        ''' </summary>
        ''' <remarks></remarks>
        Public Overrides Sub Start()

            Try

                '初期処理
                If InitializeLocal() = False Then
                    ' A rejected argument set, an unknown template or an exception while printing
                    ' sets -2.
                    System.Environment.ExitCode = -2
                    Exit Sub
                End If

                '帳票の出力
                Select Case _documentId

                    ' Each case builds one print helper from the fields set by InitializeLocal.
                    ' The inner Finally disposes the helper even when ReportPrint throws, and that
                    ' exception then reaches the outer Catch.
                    Case "P0001_ReportTemplate.xlsx"

                        Dim unitPriceBreakdown As New Utility.PrintConstructionPackage(_estimateDivision, _estimateType, _constructionNumber, _breakdownId, _documentId)

                        Try
                            unitPriceBreakdown.ReportPrint()
                        Finally
                            unitPriceBreakdown.Dispose()
                        End Try

                    Case "T0001_ReportTemplate.xlsx"

                        Dim unitPriceBreakdown As New Utility.PrintUnitPriceStatement(_estimateDivision, _estimateType, _constructionNumber, _breakdownId, _documentId)

                        Try
                            unitPriceBreakdown.ReportPrint()
                        Finally
                            unitPriceBreakdown.Dispose()
                        End Try

                    Case "E0001_ReportTemplate.xlsx"


                        ' This helper takes the input year instead of a breakdown ID. On this path
                        ' _breakdownId keeps its default 0, because InitializeLocal sets it only
                        ' for the other templates.
                        Dim constructionEstimate As New Utility.PrintConstructionEstimate(_estimateDivision, _estimateType, _constructionNumber, _documentId, _expenseYear, 0)

                        Try
                            constructionEstimate.ReportPrint(Nothing)
                        Finally
                            constructionEstimate.Dispose()
                        End Try

                    Case Else

                        ' Reached by a non-empty template name other than the three listed,
                        ' provided argument 5 parsed to a positive integer.
                        Logger.WriteError(Messenger.GetMessage(Messenger.MessageNumbers.ERR0013, "帳票ID"))
                        System.Environment.ExitCode = -2

                End Select

            Catch ex As Exception

                Logger.WriteError(ex)
                System.Environment.ExitCode = -2

            Finally

                ' This Finally also runs after the early Exit Sub, so the progress screen is
                ' closed on every path, including failed initialization.
                ProgressScreen.Close()

            End Try

        End Sub

        ''' <summary>
        ''' 初期処理
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function InitializeLocal() As Boolean

            ' This presets the function's return variable. After CheckParameter it holds that
            ' result, so Exit Function returns False before any field is assigned.
            InitializeLocal = True

            Try

                'パラメータのチェック
                InitializeLocal = CheckParameter()
                If InitializeLocal = False Then
                    Exit Function
                End If

                '積算区分IDの取得
                _estimateDivision = _args(1)

                '積算種別IDの取得
                _estimateType = _args(2)

                '帳票IDの取得
                If _args.Count > 4 Then
                    _documentId = _args(4)
                End If

                '工事番号の取得
                If _args.Count > 4 Then
                    _constructionNumber = _args(3)
                End If

                ' Argument 5 is read as a year for E0001 and as a breakdown ID otherwise. In the
                ' second case CheckParameter has already confirmed it parses to a positive
                ' integer, so CInt turns "12" into 12.
                If (_args(4).ToString = "E0001_ReportTemplate.xlsx") Then
                    '入力年度の取得
                    If _args.Count > 4 Then

                        _expenseYear = Parse.ToInteger(_args(5), False)

                    End If
                Else
                    '施工内訳表IDの取得
                    If _args.Count > 4 Then

                        _breakdownId = CInt(_args(5))

                    End If

                End If


            Catch ex As Exception

                '例外が発生した時の処理
                Logger.WriteError(ex)
                ' Any exception while reading or converting arguments, including an index past the
                ' end of the list, is logged and becomes False.
                Return False

            End Try


        End Function

        ''' <summary>
        ''' パラメータのチェック
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function CheckParameter() As Boolean

            ' Select Case True runs only the first case whose expression is True, so the
            ' empty-name check on argument 4 precedes the E0001 match.
            Select Case True

                Case _args(4).Equals(String.Empty) = True
                    '帳票IDない場合はエラー
                    Logger.WriteError(Messenger.GetMessage(Messenger.MessageNumbers.ERR0013, "帳票ID"))
                    Return False

                ' E0001 skips the breakdown-ID check because its argument 5 is an input year.
                Case (_args(4).ToString = "E0001_ReportTemplate.xlsx")

                    Return True

                Case Else

                    ' TryParse rejects non-numeric text, and the next branch rejects zero and
                    ' negatives. "12" passes, while "0", "-3" and "abc" each log ERR0013 and
                    ' return False.
                    Dim breakdownId As Integer = 0

                    '施工内訳表IDの取得
                    If Int32.TryParse(_args(5), breakdownId) = False Then

                        '施工内訳表IDがない場合はエラー
                        Logger.WriteError(Messenger.GetMessage(Messenger.MessageNumbers.ERR0013, "施工内訳表ID"))
                        Return False

                    ElseIf breakdownId <= 0 Then

                        '施工内訳表IDがない場合はエラー
                        Logger.WriteError(Messenger.GetMessage(Messenger.MessageNumbers.ERR0013, "施工内訳表ID"))
                        Return False

                    End If

                    Return True

            End Select


        End Function

    End Class
End Namespace
