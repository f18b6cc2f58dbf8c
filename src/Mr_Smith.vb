' Declares a Windows Forms window class whose menu items, a panel and a picture box are held as
' Friend WithEvents fields. Any method of the class with a Handles clause on one of these fields
' receives that object's events, and code in the same assembly can reach the fields directly.
' Because the class is Partial, its members may be split across several declarations that combine
' into one type. Option Strict On rejects implicit narrowing conversions and late binding, Option
' Explicit On requires every variable to be declared, and importing System.Math lets its functions
' be called without the Math prefix.
Option Strict On
Option Explicit On
Imports System.Math
Partial Friend Class Mr_Smith
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Each WithEvents field starts as Nothing. Assigning a new object to it moves the class's
    ''' Handles-bound handlers to that object, and assigning Nothing detaches them.
    ''' </summary>
    Friend WithEvents OperationCoads2ClipBoard As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Help_Mr_Smith As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Info_Ver As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SeriseElementToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents XToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ParallelElementToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' These items are separate objects from CToolStripMenuItem, LToolStripMenuItem and
    ''' RToolStripMenuItem. The trailing 1 only keeps the field names unique.
    ''' </summary>
    Friend WithEvents CToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TransmitionLineToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ByPhysicalLengthmToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ByWaveLengthλToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ByPhasedegToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MainWindowPanel As System.Windows.Forms.Panel
    ''' <summary>
    ''' These declarations only reserve references for the controls. They do not set the controls'
    ''' parent, layout or visibility.
    ''' </summary>
    Friend WithEvents MainWindow As System.Windows.Forms.PictureBox
    Friend WithEvents ZoomToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DnToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FullPictureToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Despite its menu-item name, this field is a ToolStripSeparator divider. ToolStripMenuItem
    ''' members such as Checked or ShortcutKeys are not available on it.
    ''' </summary>
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CalculatingConditionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FontAndColorsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DefoultSettingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SYToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SFromClipBoardToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PZToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PFromClipBoardToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Only three fields are ToolStripSeparator: this one, ToolStripSeparator2 and
    ''' ToolStripMenuItem1. Every other menu field is a ToolStripMenuItem.
    ''' </summary>
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents YToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ZToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportMkrToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AuthenticationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FromFileToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FromClipBoadToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MagPhaseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
