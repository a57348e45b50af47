' Declares the state of the Section1 form: the WithEvents controls (toolbar labels, a timer,
' numbered menu items and a chart axis-scroll tool) and a long list of private scalar, array,
' matrix, font, colour, line-style and chart-tool fields. No field has an initializer. Every
' array, string, font and tool field therefore starts as Nothing, and every numeric, Boolean and
' enum field starts at its zero value until code in the class assigns it. All fields are instance
' members, so each open Section1 window keeps its own copy, and any method of the class can read
' or overwrite them in any order.
Imports System.Drawing.Printing
Imports System.Math
Imports Steema.TeeChart
Imports Steema.TeeChart.Tools


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Section1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The container is Nothing until assigned; an IContainer disposes every component added to it
    ''' when it is itself disposed, so anything registered there is released together with it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Declaring controls WithEvents lets methods attach to them with Handles clauses; assigning a
    ''' new object to such a field detaches those handlers from the old object and attaches them to
    ''' the new one automatically.
    ''' </summary>
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripLabel3 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripLabel4 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripLabel5 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripLabel6 As System.Windows.Forms.ToolStripLabel
       ''' <summary>
       ''' A Windows Forms Timer raises Tick on the UI thread, so a Tick handler can update these
       ''' labels and menu items directly without Invoke, but a slow handler also blocks the form
       ''' for as long as it runs.
       ''' </summary>
       Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ToolStripMenuItem44 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem45 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem46 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem47 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem48 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem49 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem50 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem51 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem52 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem53 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem54 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem55 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem56 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem57 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem58 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem59 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator20 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem60 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem61 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem62 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem63 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem64 As System.Windows.Forms.ToolStripMenuItem
        ''' <summary>
        ''' Several menu items from here on use the bare ToolStripMenuItem name; this file imports
        ''' nothing from System.Windows.Forms, so that name has to resolve through namespaces
        ''' imported for the whole project.
        ''' </summary>
        Friend WithEvents ToolStripMenuItem65 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem66 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem67 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem68 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem69 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem70 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem71 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem72 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem73 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem74 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem75 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem76 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem77 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem78 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem79 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem80 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem81 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem82 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem83 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem84 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem85 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem86 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem87 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem88 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem89 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem90 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem91 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem92 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem93 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem94 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem95 As ToolStripMenuItem
        Friend WithEvents ToolStripMenuItem96 As ToolStripMenuItem
        Friend WithEvents ToolStripMenuItem97 As ToolStripMenuItem
        ''' <summary>
        ''' AxisScroll is declared WithEvents too, so handlers can bind to its events with Handles
        ''' in the same way as the toolbar controls.
        ''' </summary>
        Friend WithEvents AxisScroll1 As AxisScroll

    ''' <summary>
    ''' Integer fields start at 0, and VB checks Integer arithmetic for overflow by default, so
    ''' adding 1 to 2147483647 throws OverflowException instead of wrapping; assigning a Double to
    ''' one rounds halves to even, so 2.5 becomes 2.
    ''' </summary>
    Private intValue1 As Integer
    Private intValue2 As Integer
    ''' <summary>
    ''' Boolean fields start False; converting True to a number in VB gives -1, so CInt(True) is -1,
    ''' not 1, which matters wherever these flags feed arithmetic.
    ''' </summary>
    Private boolValue1 As Boolean
    Private intValue3 As Integer
    ''' <summary>
    ''' Array fields start as Nothing, so indexing them or reading Length before a ReDim or
    ''' assignment throws NullReferenceException; ReDim without Preserve clears existing elements,
    ''' and assigning one array field to another shares a single array, so writes through either
    ''' name show through both.
    ''' </summary>
    Private sngArray1 As Single()
    Private sngArray2 As Single()
    Private sngArray3 As Single()
    Private sngArray4 As Single()
    Private intArray1 As Integer()
    Private intArray2 As Integer()
    Private intValue4 As Integer
    Private boolValue2 As Boolean
    Private intArray3 As Integer()
    Private intArray4 As Integer()
    Private intArray5 As Integer()
    Private intArray6 As Integer()
    Private intArray7 As Integer()
    ''' <summary>
    ''' Color is a structure, so storing one in an array or field copies it; unset elements and
    ''' unassigned Color fields hold Color.Empty, whose alpha is 0.
    ''' </summary>
    Private colorArray1 As System.Drawing.Color()
    Private sngValue1 As Single
    Private sngValue2 As Single
    Private intValue5 As Integer
    ''' <summary>
    ''' String fields and the elements of a new String array are Nothing; Len and the &amp; operator
    ''' treat Nothing as empty, but calling a member such as Length or Trim on it throws
    ''' NullReferenceException.
    ''' </summary>
    Private strValue1 As String
    Private intValue6 As Integer
    Private sngValue3 As Single
    Private boolValue3 As Boolean
    Private sngValue4 As Single
    Private sngValue5 As Single
    Private strValue2 As String
    Private strArray1 As String()
    Private strArray2 As String()
    Private sngArray5 As Single()
    Private sngArray6 As Single()
    Private sngArray7 As Single()
    Private sngArray8 As Single()
    Private sngArray9 As Single()
    Private strArray3 As String()
    Private intValue7 As Integer
    Private strArray4 As String()
    Private boolValue4 As Boolean
    Private boolValue5 As Boolean
    Private boolValue6 As Boolean
    Private intValue8 As Integer
    Private intValue9 As Integer
    Private intValue10 As Integer
    Private strArray5 As String()
    Private sngValue6 As Single
    Private sngValue7 As Single
    Private sngValue8 As Single
    Private sngValue9 As Single
    Private sngArray10 As Single()
    Private sngArray11 As Single()
    Private sngArray12 As Single()
    Private sngArray13 As Single()
    Private colorArray2 As System.Drawing.Color()
    Private intValue11 As Integer
    Private intValue12 As Integer
    Private sngValue10 As Single
    Private sngValue11 As Single
    Private intArray8 As Integer()
    Private intArray9 As Integer()
    Private intArray10 As Integer()
    Private intArray11 As Integer()
    Private colorArray3 As System.Drawing.Color()
    Private intArray12 As Integer()
    Private intArray13 As Integer()
    Private sngArray14 As Single()
    ''' <summary>
    ''' Single values widen to Double implicitly, but the extra digits are not exact, so 0.1F
    ''' becomes 0.100000001490116 when copied into these Double arrays; going back to Single narrows
    ''' and needs an explicit conversion under Option Strict.
    ''' </summary>
    Private dblArray1 As Double()
    Private dblArray2 As Double()
    Private dblArray3 As Double()
    Private dblArray4 As Double()
    ''' <summary>
    ''' An unassigned DashStyle holds DashStyle.Solid, the enum's zero member, so a pen built from
    ''' it draws a solid line until the field is set.
    ''' </summary>
    Private dashStyleValue1 As System.Drawing.Drawing2D.DashStyle
    Private dashStyleArray1 As System.Drawing.Drawing2D.DashStyle()
    Private strArray6 As String()
    Private boolValue7 As Boolean
    Private boolValue8 As Boolean
    Private boolValue9 As Boolean
    ''' <summary>
    ''' Elements of a newly allocated HatchStyle array default to HatchStyle.Horizontal, the enum's
    ''' zero member.
    ''' </summary>
    Private hatchStyleArray1 As System.Drawing.Drawing2D.HatchStyle()
    Private colorArray4 As System.Drawing.Color()
    Private boolValue10 As Boolean
    Private boolValue11 As Boolean
    Private hatchStyleValue1 As System.Drawing.Drawing2D.HatchStyle
    ''' <summary>
    ''' Boolean array elements start False when the array is allocated, and ReDim Preserve fills any
    ''' added slots with False as well.
    ''' </summary>
    Private boolArray1 As Boolean()
    Private boolArray2 As Boolean()
    Private boolArray3 As Boolean()
    Private boolValue12 As Boolean
    Private boolValue13 As Boolean
    Private boolValue14 As Boolean
    Private boolValue15 As Boolean
    Private sngArray15 As Single()
    Private colorArray5 As System.Drawing.Color()
    Private strValue3 As String
    Private strValue4 As String
    Private boolValue16 As Boolean
    Private sngArray16 As Single()
    Private sngArray17 As Single()
    Private dblArray5 As Double()
    Private strValue5 As String
    Private dblArray6 As Double()
    Private dblArray7 As Double()
    Private dblArray8 As Double()
    Private dblArray9 As Double()
    Private strArray7 As String()
    Private sngArray18 As Single()
    Private boolArray4 As Boolean()
    Private boolArray5 As Boolean()
    Private boolArray6 As Boolean()
    Private colorArray6 As System.Drawing.Color()
    Private sngArray19 As Single()
    Private sngArray20 As Single()
    Private strArray8 As String()
    Private sngArray21 As Single()
    Private boolArray7 As Boolean()
    Private boolArray8 As Boolean()
    Private boolArray9 As Boolean()
    Private colorArray7 As System.Drawing.Color()
    Private sngArray22 As Single()
    Private sngArray23 As Single()
    Private sngValue12 As Single
    Private sngArray24 As Single()
    Private intValue13 As Integer
    Private strValue6 As String
    Private sngValue13 As Single
    Private boolValue17 As Boolean
    Private boolValue18 As Boolean
    Private boolValue19 As Boolean
    Private sngValue14 As Single
    ''' <summary>
    ''' Font objects are immutable, so changing size or style means creating a new Font and storing
    ''' it here; Font is disposable and holds a GDI+ handle.
    ''' </summary>
    Private fontValue1 As System.Drawing.Font
    Private fontValue2 As System.Drawing.Font
    Private colorValue1 As System.Drawing.Color
    Private colorValue2 As System.Drawing.Color
    Private strValue7 As String
    Private boolValue20 As Boolean
    Private sngValue15 As Single
    Private boolValue21 As Boolean
    Private colorValue3 As System.Drawing.Color
    Private boolValue22 As Boolean
    Private boolValue23 As Boolean
    Private sngValue16 As Single
    Private sngValue17 As Single
    Private strArray9 As String()
    Private colorValue4 As System.Drawing.Color
    Private colorValue5 As System.Drawing.Color
    Private boolValue24 As Boolean
    Private strValue8 As String
    Private boolValue25 As Boolean
    Private boolValue26 As Boolean
    Private sngArray25 As Single()
    Private sngArray26 As Single()
    Private sngArray27 As Single()
    Private sngArray28 As Single()
    Private sngArray29 As Single()
    Private sngArray30 As Single()
    Private sngArray31 As Single()
    Private intValue14 As Integer
    Private colorValue6 As System.Drawing.Color
    Private intValue15 As Integer
    Private boolValue27 As Boolean
    Private boolValue28 As Boolean
    Private intValue16 As Integer
    Private boolValue29 As Boolean
    Private sngValue18 As Single
    Private sngValue19 As Single
    Private sngValue20 As Single
    Private sngValue21 As Single
    Private sngValue22 As Single
    Private boolValue30 As Boolean
    Private boolValue31 As Boolean
    Private sngValue23 As Single
    Private sngValue24 As Single
    Private sngValue25 As Single
    Private sngValue26 As Single
    Private sngValue27 As Single
    Private sngValue28 As Single
    Private sngArray32 As Single()
    Private sngArray33 As Single()
    Private sngArray34 As Single()
    Private sngArray35 As Single()
    Private intValue17 As Integer
    Private sngArray36 As Single()
    Private sngArray37 As Single()
    Private intValue18 As Integer
    Private boolValue32 As Boolean
    Private boolValue33 As Boolean
    Private sngValue29 As Single
    Private sngValue30 As Single
    Private sngValue31 As Single
    Private sngValue32 As Single
    Private sngValue33 As Single
    Private sngValue34 As Single
    Private sngValue35 As Single
    Private sngValue36 As Single
    Private sngValue37 As Single
    Private strValue9 As String
    Private boolValue34 As Boolean
    Private boolValue35 As Boolean
    Private sngValue38 As Single
    Private sngValue39 As Single
    Private sngValue40 As Single
    Private sngValue41 As Single
    Private boolValue36 As Boolean
    Private sngValue42 As Single
    Private sngArray38 As Single()
    Private sngValue43 As Single
    Private sngArray39 As Single()
    Private sngArray40 As Single()
    Private intValue19 As Integer
    Private boolValue37 As Boolean
    Private boolValue38 As Boolean
    Private fontValue3 As System.Drawing.Font
    Private sngValue44 As Single
    Private intValue20 As Integer
    Private intValue21 As Integer
    Private intValue22 As Integer
    Private intValue23 As Integer
    Private sngValue45 As Single
    Private sngValue46 As Single
    Private sngValue47 As Single
    Private sngValue48 As Single
    Private sngValue49 As Single
    Private sngValue50 As Single
    Private sngValue51 As Single
    Private sngValue52 As Single
    Private sngValue53 As Single
    Private sngValue54 As Single
    Private sngValue55 As Single
    Private sngValue56 As Single
    Private sngValue57 As Single
    Private boolValue39 As Boolean
    Private intValue24 As Integer
    Private boolValue40 As Boolean
    Private sngValue58 As Single
    Private sngValue59 As Single
    Private fontValue4 As System.Drawing.Font
    Private sngArray41 As Single()
    Private sngArray42 As Single()
    Private sngArray43 As Single()
    Private strArray10 As String()
    ''' <summary>
    ''' A Font array holds references, so one Font can sit in several slots; disposing it through
    ''' one slot leaves the others pointing at a disposed font.
    ''' </summary>
    Private fontArray1 As System.Drawing.Font()
    Private sngValue60 As Single
    Private colorArray8 As System.Drawing.Color()
    Private boolValue41 As Boolean
    Private boolValue42 As Boolean
    Private boolArray10 As Boolean()
    Private intValue25 As Integer
    Private sngArray44 As Single()
    Private sngArray45 As Single()
    Private sngArray46 As Single()
    Private sngArray47 As Single()
    Private colorArray9 As System.Drawing.Color()
    Private sngArray48 As Single()
    Private sngArray49 As Single()
    Private sngArray50 As Single()
    Private sngArray51 As Single()
    Private boolValue43 As Boolean
    Private boolValue44 As Boolean
    Private intArray14 As Integer()
    Private colorArray10 As System.Drawing.Color()
    Private intValue26 As Integer
    Private sngArray52 As Single()
    Private sngArray53 As Single()
    Private sngArray54 As Single()
    Private sngArray55 As Single()
    ''' <summary>
    ''' These rectangular matrices are indexed (row, column); ReDim Preserve may change only the
    ''' last dimension, so changing an earlier one with Preserve raises an error at run time, and
    ''' growing rows needs a copy into a new matrix.
    ''' </summary>
    Private sngMatrix1 As Single(,)
    Private sngMatrix2 As Single(,)
    Private sngMatrix3 As Single(,)
    Private sngMatrix4 As Single(,)
    Private sngArray56 As Single()
    Private fontValue5 As System.Drawing.Font
    Private boolValue45 As Boolean
    Private intValue27 As Integer
    Private sngArray57 As Single()
    Private sngArray58 As Single()
    Private intValue28 As Integer
    Private sngArray59 As Single()
    Private sngArray60 As Single()
    Private boolValue46 As Boolean
    Private boolValue47 As Boolean
    Private strArray11 As String()
    Private intValue29 As Integer
    Private strValue10 As String
    Private sngArray61 As Single()
    Private sngArray62 As Single()
    ''' <summary>
    ''' Short holds -32768 to 32767 and is overflow-checked like Integer, so storing 32767 + 1 back
    ''' into it throws OverflowException.
    ''' </summary>
    Private shortValue1 As Short
    Private boolValue48 As Boolean
    Private sngArray63 As Single()
    Private sngArray64 As Single()
    Private sngValue61 As Single
    Private sngValue62 As Single
    Private boolValue49 As Boolean
    Private intValue30 As Integer
    Private sngArray65 As Single()
    Private strArray12 As String()
    Private intValue31 As Integer
    Private boolValue50 As Boolean
    Private boolValue51 As Boolean
    Private strArray13 As String()
    Private strArray14 As String()
    Private colorArray11 As System.Drawing.Color()
    Private boolValue52 As Boolean
    Private boolValue53 As Boolean
    Private sngArray66 As Single()
    Private boolValue54 As Boolean
    Private sngValue63 As Single
    Private sngValue64 As Single
    Private sngValue65 As Single
    Private sngValue66 As Single
    Private strValue11 As String
    Private strValue12 As String
    Private strValue13 As String
    Private boolValue55 As Boolean
    Private boolValue56 As Boolean
    Private boolValue57 As Boolean
    Private boolValue58 As Boolean
    Private strValue14 As String
    Private strValue15 As String
    Private boolValue59 As Boolean
    Private sngValue67 As Single
    Private intValue32 As Integer
    Private intValue33 As Integer
    Private intValue34 As Integer
    Private intValue35 As Integer
    Private intValue36 As Integer
    Private sngValue68 As Single
    Private sngValue69 As Single
    Private sngValue70 As Single
    Private sngValue71 As Single
    Private sngArray67 As Single()
    Private sngArray68 As Single()
    Private sngArray69 As Single()
    Private sngArray70 As Single()
    Private sngArray71 As Single()
    Private sngValue72 As Single
    Private sngValue73 As Single
    Private sngValue74 As Single
    Private sngArray72 As Single()
    Private sngArray73 As Single()
    Private strArray15 As String()
    Private sngArray74 As Single()
    Private sngValue75 As Single
    Private strValue16 As String
    Private sngArray75 As Single()
    Private sngArray76 As Single()
    Private sngArray77 As Single()
    Private sngArray78 As Single()
    Private sngArray79 As Single()
    Private sngArray80 As Single()
    Private sngArray81 As Single()
    Private sngValue76 As Single
    Private sngValue77 As Single
    Private boolValue60 As Boolean
    Private sngValue78 As Single
    Private sngValue79 As Single
    Private sngValue80 As Single
    Private sngValue81 As Single
    Private sngArray82 As Single()
    Private sngArray83 As Single()
    Private sngArray84 As Single()
    Private strArray16 As String()
    Private sngArray85 As Single()
    Private sngArray86 As Single()
    ''' <summary>
    ''' Long elements hold 64-bit values, but multiplying two Integers before storing here still
    ''' overflows at 32 bits: 50000 * 50000 throws, while CLng(50000) * 50000 gives 2500000000.
    ''' </summary>
    Private lngArray1 As Long()
    Private intArray15 As Integer()
    Private strArray17 As String()
    Private sngArray87 As Single()
    Private sngArray88 As Single()
    Private sngArray89 As Single()
    Private boolValue61 As Boolean
    Private strArray18 As String()
    Private strArray19 As String()
    Private strArray20 As String()
    Private strValue17 As String
    Private sngValue82 As Single
    Private boolValue62 As Boolean
    Private sngArray90 As Single()
    Private sngArray91 As Single()
    Private sngValue83 As Single
    Private sngValue84 As Single
    Private sngValue85 As Single
    Private sngValue86 As Single
    Private sngValue87 As Single
    Private boolValue63 As Boolean
    Private boolValue64 As Boolean
    Private boolValue65 As Boolean
    Private strValue18 As String
    Private boolValue66 As Boolean
    Private sngValue88 As Single
    Private sngValue89 As Single
    Private sngValue90 As Single
    Private shortValue2 As Short
    Private boolValue67 As Boolean
    Private intValue37 As Integer
    Private sngValue91 As Single
    Private sngValue92 As Single
    Private intValue38 As Integer
    Private boolValue68 As Boolean
    Private boolValue69 As Boolean
    Private boolValue70 As Boolean
    Private boolValue71 As Boolean
    ''' <summary>
    ''' The RectangleTool arrays hold references, so a new array has Nothing in every slot until a
    ''' tool object is stored; two arrays can reference the same tool, and a change made through one
    ''' is seen through the other.
    ''' </summary>
    Private rectangleToolArray1 As Steema.TeeChart.Tools.RectangleTool()
    Private rectangleToolArray2 As Steema.TeeChart.Tools.RectangleTool()
    Private rectangleToolArray3 As Steema.TeeChart.Tools.RectangleTool()
    ''' <summary>
    ''' The annotation and the callout are kept as separate single references, each Nothing until
    ''' assigned.
    ''' </summary>
    Private annotationValue1 As Steema.TeeChart.Tools.Annotation
    Private calloutValue1 As Steema.TeeChart.Tools.AnnotationCallout
    Private dblArray10 As Double()
    Private dblArray11 As Double()
    ''' <summary>
    ''' This Double matrix follows the same (row, column) indexing and ReDim Preserve rule as the
    ''' Single matrices above.
    ''' </summary>
    Private dblMatrix1 As Double(,)
    Private sngValue93 As Single
    ''' <summary>
    ''' Double carries about 15 to 16 significant digits against about 7 for Single, so a value
    ''' computed here and stored in a Single field is rounded; for example, 1.23456789 becomes
    ''' 1.234568.
    ''' </summary>
    Private dblValue1 As Double
    Private dblValue2 As Double
    Private sngArray92 As Single()
    Private sngArray93 As Single()
    Private sngArray94 As Single()
    Private sngArray95 As Single()
    Private sngArray96 As Single()
    Private sngArray97 As Single()
    Private strArray21 As String()
    Private intValue39 As Integer
    Private strArray22 As String()
    Private strArray23 As String()
    Private boolValue72 As Boolean
    Private sngValue94 As Single
    Private intValue40 As Integer
    Private sngArray98 As Single()
    ''' <summary>
    ''' Like every array above, this one is Nothing until allocated; ReDim a(n) creates n + 1
    ''' elements indexed 0 to n, so ReDim a(9) gives ten slots.
    ''' </summary>
    Private sngArray99 As Single()
    End Class
