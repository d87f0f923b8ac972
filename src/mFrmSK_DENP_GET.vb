Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic
Imports System
Imports System.Text
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Data.OracleClient
Imports System.Type
Imports System.Drawing
Imports System.Drawing.Font
Imports GrapeCity.Win.ElTabelle

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class mFrmSK_DENP_GET
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose; a finalizer call skips them
        ' and goes straight to the base cleanup.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call runs whether or not disposing is set, so the form's own handles are freed
        ' on every path.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer
    Friend WithEvents txtHTNO_F As NnsTextBox.NnsTextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cboTenpo_T As System.Windows.Forms.ComboBox
    Friend WithEvents cboTanto_T As System.Windows.Forms.ComboBox
    Friend WithEvents cboCond1_T As System.Windows.Forms.ComboBox
    Friend WithEvents cboTanto_F As System.Windows.Forms.ComboBox
    Friend WithEvents cboCond1_F As System.Windows.Forms.ComboBox
    Friend WithEvents cboTenpo_F As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents txtHinban As NnsTextBox.NnsTextBox
    Friend WithEvents lblHinban As System.Windows.Forms.Label

#Region " Windows フォーム デザイナで生成されたコード "


    ''' <summary>
    ''' FROM and TO fields form one range per condition; a FROM above its TO leaves that range
    ''' empty.
    ''' </summary>
    Public gintInS_DATE_F As Integer         'I [検索条件]処理日付FROM
    Public gintInTENPO_F As Integer          'I [検索条件]店舗 FROM
    Public gintInREGNO_F As Integer          'I [検索条件]レジ番号 FROM

    Public gintInKUBN_F As Integer
    Public gintInDENP_F As Integer           'I [検索条件]伝票番号FROM
    Public glngInKYAKU_F As Long             'I [検索条件]顧客コードFROM
    Public glngInTANTO_F As Long          'I [検索条件]担当者FROM


    Public gintInS_DATE_T As Integer         'I [検索条件]処理日付TO
    Public gintInTENPO_T As Integer          'I [検索条件]店舗 TO
    Public gintInREGNO_T As Integer          'I [検索条件]レジ番号 TO

    Public gintInKUBN_T As Integer

    Public gintInDENP_T As Integer           'I [検索条件]伝票番号TO
    Public glngInKYAKU_T As Long             'I [検索条件]顧客コードTO
    Public glngInTANTO_T As Long          'I [検索条件]担当者TO

    ''' <summary>
    ''' Set flag for the returned values; the Out fields below describe the record that was picked.
    ''' </summary>
    Public gblnOutFlag As Boolean           'O [戻り パラメータ]セットフラグ
    Public gintOut区分 As Integer			'O [戻り パラメータ]区分
    Public gintOut処理日付 As Integer		'O [戻り パラメータ]処理日付
    Public gintOut伝票日付 As Integer		'O [戻り パラメータ]伝票日付
    Public gintOut店舗 As Integer			'O [戻り パラメータ]店舗
    Public gintOut連番 As Integer
    Public gintOut伝票番号 As Integer		'O [戻り パラメータ]伝票番号
    Public gintOut店舗in As Integer		'O [戻り パラメータ] 店舗in     店舗in
    Public gintOut端末番号 As Integer  '[戻り パラメータ] レジ番号



    Public gintIni会社 As Integer             '【INI】 【基本】 会社
    Public gintIni店舗 As Integer             '【INI】 【基本】 店舗
    Public gstrIni名称 As String              '【INI】 【基本】 名称
    Public gintIni端末 As Integer             '【INI】 【基本】 端末
    Public gstrIni端末名称 As String          '【INI】 【基本】 端末名称
    Public glngIni担当者 As Long                '【INI】 【基本】 担当者

    Public gintInt複数起動 As Integer         '【INI】 【制御】 複数起動
    Public gstrIniオラクル As String          '【INI】 【制御】 オラクル
    Public gstrIniCSV_READ_PATH As String     '【INI】 【制御】 CSV_READ_PATH
    Public gstrIniCSV_READ_PATHLast As String     '【INI】 【制御】 CSV_READ_PATH
    Public gintIniCSV_READ_Last As Integer     '【INI】 【制御】 CSV_READ_PATH
    Public gstrIniCSV_WRITE_PATH As String    '【INI】 【制御】 CSV_WRITE_PATH
    Public gstrIniCSV_WRITE_PATHLast As String    '【INI】 【制御】 CSV_WRITE_PATH
    Public gintIniCSV_WRITE_Last As Integer     '【INI】 【制御】 CSV_WRITE_PATH
    Public gstrIniEXCEL_PATH As String        '【INI】 【制御】 EXCEL_PATH
    Public gstrIniPDF_PATH As String          '【INI】 【制御】 PDF_PATH
    Public gstrIniLOG_PATH As String          '【INI】 【制御】 LOG_PATH
    Public gstrIniLOG As String               '【INI】 【制御】 LOG
    Public gintIni端末Level As Integer        '【INI】 【制御】 端末Level
    Public gintIni担当Level As Integer        '【INI】 【制御】 担当Level
    Public gintIniメンテMode As Integer      '【INI】 【制御】 メンテナンスモード
    Public gblnIni実行chk As Boolean           '【INI】 【制御】 実行確認
    Public gintIniSuperPassWord As Integer        '【INI】 【制御】 スーパーパスワード
    Public gintIniPrintNo As Integer          '【INI】 【制御】 PrintNo
    Public gintIni検索 As Integer          '【INI】 【制御】 検索
    Public gintIni処理店舗 As Integer          '【処理店舗】     検索
    Public gintIni週開始曜日 As Integer
    Public strXml_File As String


    Public gstrAPL_PATH As String
    Public gintSTART_Date As Integer

    Public gintSTART_Time As Integer
    Public gintUri_LockDate As Integer
    Public gintSiire_LockDate As Integer

    'マスタ


    'ヘッダー

    '次子画面に値を送るサブルーチン用変数
    Private mint伝票No As Integer
    Private mstrCD As String

    Private mintSearchMode As Integer

    Private mstrSearch1 As String
    Private mstrSearch2 As String

    ''' <summary>
    ''' The SQL pieces are joined in clause order (select, from, where, group by, order by), so each
    ''' piece must hold only its own clause.
    ''' </summary>
    Private mstrSQL As String                '共通SQL文
    Private mstrSQL_Main As String           '共通SQL文 主要部
    Private mstrSQL_From As String           '共通SQL文 副従部From
    Private mstrSQL_From_Sub As String           '共通SQL文 副従部From
    Private mstrSQL_Where As String
    Private mstrSQL_Group As String    'Group By　メインSQLで使用する
    Private mstrSQL_Order As String

    ''' <summary>
    ''' Header query pieces are kept apart from the main ones so building one query does not
    ''' overwrite the other.
    ''' </summary>
    Private mstrSQL_FromH As String          'ヘッダ用共通SQL文 副従部From
    Private mstrSQL_WhereH As String         'ヘッダ用共通SQL文 副従部Where

    Private blnDataGrid_set As Boolean

    ''' <summary>
    ''' The previous combo selection is kept here so that a SelectedIndexChanged event can tell
    ''' whether the value really changed.
    ''' </summary>
    Private mlngCond1_From As Long             'コンボボックス選択判別用From
    Private mlngCond1_To As Long             'コンボボックス選択判別用To

    Private mlngCond2_From As Long             'コンボボックス選択判別用SelectedIndexChangedフラグ
    Private mlngCond2_To As Long             'コンボボックス選択判別用SelectedIndexChangedフラグ
    Private mlngCond3_From As Long             'コンボボックス選択判別用SelectedIndexChangedフラグ
    Private mlngCond3_To As Long             'コンボボックス選択判別用SelectedIndexChangedフラグ

    'フォームファンクション 
    Private mblnDBOpen As Boolean
    Private mblnChk_Cancel As Boolean
    Private mblnFromTo As Boolean                'From & Toモード

    ''' <summary>
    ''' Each constant names one function key, so the values must stay distinct; 2, 4, 9 and 10 have
    ''' no name here.
    ''' </summary>
    Private Const C_終了 As Integer = 1
    Private Const C_中止 As Integer = 3
    Private Const C_印刷 As Integer = 5
    Private Const C_即印刷 As Integer = 6
    Private Const C_ＰＤＦ As Integer = 7
    Private Const C_ＣＳＶ As Integer = 8

    Private Const C_検索 As Integer = 11
    Private Const C_選択 As Integer = 12

    ''' <summary>
    ''' Fixed at compile time, unlike the public gstrPGMID, which callers can change.
    ''' </summary>
    Private Const mstrPGMID As String = "FrmDENP_GET"

#End Region
End Class
