Imports PelleDex.clsXML
Imports PelleDex.clsDictionary
Imports System.Xml.Schema
Imports System.IO
Imports System.Data.OleDb
Imports System.Text
Imports PelleDex.clsTrackObject


<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Class Level Variables"

    ''' <summary>
    ''' Both flags start False, so before any node is read neither an element nor an end element
    ''' counts as the last one seen.
    ''' </summary>
    Private LastNodeWasElement As Boolean
    Private LastNodeWasEndElement As Boolean

#Region "New Form Variables"

    ''' <summary>
    ''' Dim at class level makes this Private. It starts at 0.
    ''' </summary>
    Dim FastScrollTimer As Integer

    ''' <summary>
    ''' text to be displayed when an arrow is selected and the object is dragged or resized
    ''' </summary>
    ''' <remarks></remarks>
    Dim ClickedTrackResizing As clsTrackItem

    ''' <summary>
    ''' text to be displayed when and object is selected and when the object is clicked and the clicked DrawingState is a disabled state
    ''' </summary>
    ''' <remarks></remarks>
    Dim ClickedTrackToEdit As clsTrackItem

#End Region

#Region "Printing Handle"

    ''' <summary>
    ''' Module object for the Printer Settings
    ''' </summary>
    ''' <remarks></remarks>
    Private MyPrinterSettings As System.Drawing.Printing.PrinterSettings

    ''' <summary>
    ''' Module Object for printing
    ''' </summary>
    ''' <remarks></remarks>
    Private PrintTracks As clsTrackObject

    ''' <summary>
    ''' object that contains the header object to print
    ''' </summary>
    ''' <remarks></remarks>
    Private PrintHeader As IControlLookUp

    ''' <summary>
    ''' Both flags start False, so neither header nor log is selected for printing until one is set.
    ''' </summary>
    Private m_PrintHeader As Boolean
    Private m_PrintLog As Boolean

    ''' <summary>
    ''' Both start at 0 until set, so an unset template covers an empty depth range.
    ''' </summary>
    Private m_TemplateStart As Double
    Private m_TemplateEnd As Double

    Private m_SaveLastFileName As Boolean

    ''' <summary>
    ''' Both values start at 0 until assigned, and a Double divided by 0 gives Infinity or NaN
    ''' rather than an exception, so a wrong scale shows up silently in drawing.
    ''' </summary>
    Private m_StepSize As Double
    ' Text sizes are scaled by this; 1.0 until a well's depth unit says otherwise.
    Private m_UnitRatio As Double = 1.0

#End Region

    ''' <summary>
    ''' If a graphic text object is being edited this property will contain that object
    ''' </summary>
    ''' <remarks></remarks>
    Private CurrentTextObject As clsTextObject

    ''' <summary>
    ''' Used when a text object is being created click on the label to stipulate what the text will eventually look like
    ''' </summary>
    ''' <remarks></remarks>
    Private CurrentTextItem As clsTextItem

    ''' <summary>
    ''' Coordinate for the Text that is about to be entered from the Text toolbar
    ''' </summary>
    ''' <remarks></remarks>
    Private txtX As Double

    ''' <summary>
    ''' Coordinate for the Text that is about to be entered from the Text toolbar
    ''' </summary>
    ''' <remarks></remarks>
    Private txtY As Double

    ''' <summary>
    ''' Starts at 0 until assigned.
    ''' </summary>
    Private Redraw As Integer

    ''' <summary>
    ''' If the wizard leads out then activate, then wait for the mouse to position within the track
    ''' </summary>
    ''' <remarks></remarks>
    Private MouseOverTrack As clsTrackItem

    ''' <summary>
    ''' Activates when an Image from Toolbox is selected
    ''' </summary>
    ''' <remarks></remarks>
    Private ImageMode As Boolean

    ''' <summary>
    ''' Declared WithEvents, so any Handles clause on Updater follows whatever instance is assigned
    ''' here; assigning a new object moves the handlers to it and assigning Nothing detaches them.
    ''' </summary>
    Dim WithEvents Updater As New clsMessages

    ''' <summary>
    ''' Point is a structure, so both ends start at (0, 0) before the first ruler draw.
    ''' </summary>
    Private LastRulerPtFrom As Point
    Private LastRulerPtTo As Point

    ''' <summary>
    ''' sets the resolution of the screen in dots per inch while in design mode
    ''' </summary>
    ''' <remarks></remarks>
    Private DPIx As Double

    ''' <summary>
    ''' sets the resolution of the screen in dots per inch while in design mode
    ''' </summary>
    ''' <remarks></remarks>
    Private DPIy As Double

    ''' <summary>
    ''' When a measured data curve is selected record it
    ''' </summary>
    ''' <remarks></remarks>
    Private MouseSelectedDataCurve As clsDataCurve

#Region "Core Handle Variables"

    ''' <summary>
    ''' Print All Visible Cores and Footer
    ''' </summary>
    ''' <remarks></remarks>
    Private PrintAllCores As Boolean

    ''' <summary>
    ''' Enables Cores to be fitted to Page
    ''' </summary>
    ''' <remarks></remarks>
    Private CorePrintToFitPage As Boolean

    ''' <summary>
    ''' Type of Header is a List of core Hole order number "1,2,5,9,10,11,17"
    ''' </summary>
    ''' <remarks></remarks>
    Private CorePrintedHeaderType As clsTypePrintedHeader

#End Region

#End Region

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Public rather than Friend, so any assembly holding a Form1 reference can reach this picture
    ''' box, unlike the Friend controls around it.
    ''' </summary>
    Public WithEvents pctRuler As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' Public, like pctRuler, so it is reachable outside this assembly.
    ''' </summary>
    Public WithEvents pctRuler2 As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' Public, so code outside this assembly can reach this picture box and its events.
    ''' </summary>
    Public WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' Public, so the color dialog can be reached and shown outside this form's own code.
    ''' </summary>
    Public WithEvents dlgTextColor As System.Windows.Forms.ColorDialog
    Public WithEvents dlgOpenImage As System.Windows.Forms.OpenFileDialog
    Public WithEvents DirectoryBrowser As System.Windows.Forms.FolderBrowserDialog
    Public WithEvents mnuRulerMenu As System.Windows.Forms.ContextMenuStrip
    ''' <summary>
    ''' BackgroundWorker runs DoWork on a thread-pool thread, so printing work there must not touch
    ''' controls directly. ProgressChanged and RunWorkerCompleted come back on the UI thread only
    ''' when RunWorkerAsync was called from the UI thread.
    ''' </summary>
    Public WithEvents BackgroundPrinting As System.ComponentModel.BackgroundWorker
    Friend WithEvents PropertiesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ScalesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InterpolateACurveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Arrow As System.Windows.Forms.ToolBarButton
    Friend WithEvents txtDescriptionContext As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents txtDescriptionUndo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents txtDescriptionCut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtDescriptionCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtDescriptionPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtDescriptionDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents txtDescriptionSelectAll As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Private WithEvents, so unlike the Friend items around it, other classes in the assembly
    ''' cannot reach this menu item.
    ''' </summary>
    Private WithEvents CreateTVDLogToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportGPXML As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenGenericFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents GPNETXMLToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveImageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dlgSaveImage As System.Windows.Forms.SaveFileDialog
    Friend WithEvents MorningReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SpellCheckShorthandToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConnectToVoiceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BackupToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RestoreToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnGoToDepth As System.Windows.Forms.Button
    Friend WithEvents FormationLookupWizardToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BatchXMLImportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
