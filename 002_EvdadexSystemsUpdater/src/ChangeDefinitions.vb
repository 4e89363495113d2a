''' <summary>
''' 定義区分
''' </summary>
Public Enum AlterDefinitionTypes
    ''' <summary>
    ''' None = 0 is the value a new VariousAlterInformation holds in DefinitionType until a category
    ''' is assigned; the other members take 1 to 4 in declaration order.
    ''' </summary>
    None = 0
    Reports
    Sql
    Bat
    Other
End Enum

''' <summary>
''' UpdaterUtility.GetUpdateSystemVersionData fills this value from one row's module columns and
''' trims every text field except ModuleVersionUpdateFlg.
''' </summary>
Public Structure ModuleInformaion
    Public ManagementId As Integer
    Public ProgramName As String
    Public ModuleName As String
    Public ModuleVersion As String
    Public ProgramType As String
    Public ModuleVersionUpdateFlg As String
End Structure

Public Structure VariousAlterInformation
    '''<summary>管理ID</summary>
    Public ManagementId As Integer
    '''<summary>発行日</summary>
    Public DefinitionDate As String
    '''<summary>定義概要</summary>
    Public DefinitionOutline As String
    '''<summary>定義区分</summary>
    Public DefinitionType As AlterDefinitionTypes
    '''<summary>定義ファイル名</summary>
    Public FileName As String
    '''<summary>サーバーフォルダパス</summary>
    Public ServerFolderPath As String
    '''<summary>ローカルフォルダパス</summary>
    Public LocalFolderPath As String
    '''<summary>展開用フォルダパス</summary>
    Public TemporaryFolderPath As String
    '''<summary>処理が完了しているか</summary>
    Public IsComplete As Boolean
End Structure

''' <summary>
''' Assigning this structure copies its fields, but ConnectionName and SQLScript are reference
''' types, so the copies share the same array and dictionary.
''' </summary>
Public Structure VariousAlterSQL
    Public Const Delimiter As String = ";"
    '''<summary>定義ファイルパス</summary>
    Public DefinitionFilePath As String
    '''<summary>所属アプリケーション</summary>
    Public ConnectionName As String()
    '''<summary>SQL文</summary>
    Public SQLScript As Dictionary(Of Integer, String)
    '''<summary>実行可否</summary>
    Public CanExecuteSql As Boolean
End Structure
