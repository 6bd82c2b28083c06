' Holds the main form's designer-declared menu items, its child-form and helper object references,
' and private flags and values shared by the rest of the partial class; every member is declared
' here without initializers, so each starts as Nothing, False or 0 until other code assigns it.
Option Explicit On
#Disable Warning BC42358 ' この呼び出しは完了されていません。 

Imports System.ComponentModel
Imports System.Runtime.ExceptionServices
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports System.Threading
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 必要なデザイナー変数です。
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    Friend WithEvents mnuFlatCorrect As ToolStripMenuItem
    ''' <summary>
    ''' As WithEvents fields, any procedure bound with a Handles clause follows whichever item is
    ''' currently assigned; assigning Nothing stops those handlers from firing.
    ''' </summary>
    Friend WithEvents tsmFlatCorrect As ToolStripMenuItem
    Friend WithEvents mnuRemoveStarByStarNetPP As ToolStripMenuItem
    Friend WithEvents tsmRemoveStarByStarNetPP As ToolStripMenuItem
    Friend WithEvents mnuFocusAnalyzer As ToolStripMenuItem
    Friend WithEvents tsmFocusAnalyzer As ToolStripMenuItem
    Friend WithEvents mnuFitToReferenceTone As ToolStripMenuItem
    Friend WithEvents tsmFitToReferenceTone As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem18 As ToolStripMenuItem
    Friend WithEvents ホットクールピクセル除去ツールToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents tsmTest2 As ToolStripMenuItem
    Friend WithEvents tsmAOO2SAO As ToolStripMenuItem
    Friend WithEvents mnuAOO2SAO As ToolStripMenuItem
    Friend WithEvents 全フォームの位置サイズを初期化ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 設定をすべて初期化ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents tsmRGBChannelMixer As ToolStripMenuItem
    Friend WithEvents tsmRGBChannelMixer2 As ToolStripMenuItem
    Friend WithEvents mnuLuminanceMesurement As ToolStripMenuItem
    Friend WithEvents tsmLuminanceMeasurement As ToolStripMenuItem

    ''' <summary>
    ''' Starts as False, the Boolean default, so code reading it sees a first start until something
    ''' sets it.
    ''' </summary>
    Private second As Boolean           '２回目の起動
    Private PixelInfo As String '画像の左上原点座標

    ''' <summary>
    ''' Reassigning any of these WithEvents references moves their Handles-bound event procedures to
    ''' the new instance.
    ''' </summary>
    Friend WithEvents MakeShadingImageForm As frmMakeShadingImage
    Friend WithEvents Flat As FlatClass
    Friend WithEvents RestoreStaturation As cRestoreSaturation
    Friend WithEvents SectionChartForm As frmSectionChart

    ''' <summary>
    ''' 星像検出済みなら True
    ''' </summary>
    ''' <remarks></remarks>
    Private mSeizoKenshutuZumi As Boolean
    ''' <summary>
    ''' 星像消去済みなら True
    ''' </summary>
    ''' <remarks></remarks>
    Private mSeizoShokyoZumi As Boolean
    Private CheckExternalEdited As Boolean  '外部編集後の更新を監視する
    ''' <summary>
    ''' Defaults to 0 until assigned.
    ''' </summary>
    Private mSampleSqureSize As Integer
    Friend WithEvents tmpTiff As cTiff
    Friend WithEvents CopyForm As frmBlendCopy
    ''' <summary>
    ''' Defaults to 0, which cannot be told apart from a deliberately stored first index.
    ''' </summary>
    Private StarNetPPLoadPicturePanelIndex As Integer
End Class
