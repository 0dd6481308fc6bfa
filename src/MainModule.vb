' Lays out, prints, saves and loads label sheets that are split into four areas, each holding an
' extension-number label, a name box and a grid of line-key text boxes. A fixed table of
' millimetre geometry per sheet code feeds LineKyeDataClass, which creates one area's controls and
' computes where each item sits on the page. The four module-level instances LineKeyData1-4,
' together with SheetCode, NumOfLineKey and BasePrintPosition, form the current document.
' OpenAsFileName replaces that state from XML, SaveAsFileName writes it back, and ShowPrintDialog
' draws it in millimetres. LoadAppConfiguration separately fills AppInfo from ini.xml, creating
' that file with defaults when it is absent.
Option Strict On
Option Explicit On

Imports System
Imports System.Drawing
Imports System.Collections
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports System.Diagnostics
Imports System.Xml
Imports System.IO

Module MainModule
    '１シートあたり4-9行を選択可能。そのため１シート内のボタン最大数は54
    '１シートに125%,50%のボリュームが存在（tasi-niをカウント）。そのためにボタン面は3枚構成となっている
    '３枚構成なので、用紙サイズが３倍になる。どうせ工場でハサミを用いてカットするため、ボタン面を一枚のPDFとしてまとめID管理する
    '　ただ、表示用・印刷用と２つのファイルを管理する必要があるため、それらを１つにまとめることが難しい。
    '　ここは、それぞれを１つのIDシートとして管理し、実際印刷の時に１枚の印刷用紙に縦に並ぶようにPDFを作成
    '　このためのフィールドに関わるパラメータはアプリケーション内にIniファイルとして用意


    Public Const SHEET_CATEGORY_NP320 As String = "NP320"
    ''' <summary>
    ''' Category names serve both as element names under the Sheet node of ini.xml and as keys of
    ''' AppInfo.CategoryDisp and AppInfo.SheetInfo.
    ''' </summary>
    Public Const SHEET_CATEGORY_TD618 As String = "TD618"
    Public Const SHEET_CATEGORY_PLATIA As String = "PLATIA"
    Public Const SHEET_CATEGORY_CROSCORE As String = "CrosCore"
    Public Const SHEET_CATEGORY_IPOFFICE As String = "IP_OFFICE"

    ''' <summary>
    ''' Sheet codes are the numbers stored in the SheetType attribute of saved files and in
    ''' SheetNumber of ini.xml. They are also the inner keys of each SheetInfo table. Only these
    ''' four codes are accepted when reading either file.
    ''' </summary>
    Public Const SHEET_CODE_NP320 As Integer = 24                           'sheetNumber="24"
    Public Const SHEET_CODE_TD618 As Integer = 181                          'sheetNumber="181"
    Public Const SHEET_CODE_TD720 As Integer = 30                           'TD720はシートの5行目、8行目を使う
    Public Const SHEET_CODE_TD710 As Integer = 18                           'TD710は５行目、８行目、１１行目を使う
    ''' <summary>
    ''' OpenAsFileName assigns this only after a load succeeds. The key arrays of LineKeyData1-4
    ''' were sized for this code, so it must stay in step with those objects.
    ''' </summary>
    Public SheetCode As Integer                                             '実行時に適したシートコードを具備
    ''' <summary>
    ''' Printing and saving loop from 0 to NumOfLineKey - 1 over each area's key arrays. It must
    ''' therefore not exceed the key count of the sheet the objects were built for. OpenAsFileName
    ''' sets both from the same table row.
    ''' </summary>
    Public NumOfLineKey As Integer                                          '実行時に動的に設定可能なラインキー数を設定


    Public InitialBasePrintPos As PointF                                    '機種を指定しない状態で印刷した時の原点。機種を指定するとその機種ダイアログにはめ込む
    ''' <summary>
    ''' This is the page origin in millimetres. Both drawing routines shift it by -5 mm on each axis
    ''' before adding item positions.
    ''' </summary>
    Public BasePrintPosition As PointF                                      '共通の印刷原点位置

    Public BaseLinePos As PointF                                            '印刷原点からのBaseLinePos（2-3mm産のXライン）へのオフセット量
    Public ScreenSize As SizeF
    Public DrawingKeyTextSize As SizeF                                      'Drawing.Fontは0.5単位で形成されるため
    ''' <summary>
    ''' The number in each field name equals the sheet attribute (1-4) in saved files. The area
    ''' index passed to the constructor is that number minus 1, and SetObjectPosition places indexes
    ''' 0-3 on a two-by-two grid of the sheet.
    ''' </summary>
    Public LineKeyData1 As LineKyeDataClass                                 '用紙上面にあたる部分
    Public LineKeyData2 As LineKyeDataClass                                 '用紙中央面にあたる部分
    Public LineKeyData3 As LineKyeDataClass                                 '用紙下面にあたる部分
    Public LineKeyData4 As LineKyeDataClass                                 '追記シートに書かれる内容
    ''' <summary>
    ''' These hold only what CopyCurrentDataToPreviousArea last stored. They stay at their default
    ''' values until that method has run once.
    ''' </summary>
    Dim PrevSheetCode As Integer                                            'まいたーにょ副作用をなくすための退避エリアとして
    Dim PrevNumOfLineKey As Integer                                         '　同等に作られた
    Dim PrevBasePrintPosition As PointF
    Dim PrevLineKeyData1 As LineKyeDataClass                                           '同上（CurrentからPreviousへデータ退避）
    Dim PrevLineKeyData2 As LineKyeDataClass
    Dim PrevLineKeyData3 As LineKyeDataClass
    Dim PrevLineKeyData4 As LineKyeDataClass

    '機種毎の情報を得るためのテーブル
    Public Structure InitialDataStrut
        ''' <summary>
        ''' Each row's geometry is in millimetres relative to one area's corner. SetObjectPosition
        ''' adds half the ScreenSize width or height to move the row into the right quarter of the
        ''' sheet.
        ''' </summary>
        Dim BGDispImageFileName As String                                   'プリントアウトする場合の背景画像
        Dim BGPrintImageFileName As String                                  'プリントアウトしない場合の背景画像（ボタンの見え方がくっきりしない）
        Dim ScreenSize As SizeF                                             '単位はミリ
        Dim ScreenSizePix As Size                                           '単位はPix;画面上に表示するピクセル数
        Dim BasePos As PointF                                               '機種毎に異なるため
        Dim BaseLinePos As PointF                                           '印刷原点からのBaseLinePos（2-3mm産のXライン）へのオフセット量
        Dim NameLabelPos As PointF                                          '各行の内①の文字データの位置
        Dim NumOfLineKey As Integer                                         'ラインキー数は機能の有無・設定で決定されるため用途でパラメータを持つべし
        Dim LineKeyStartPos As PointF                                       '①のラインキーの位置
        Dim KeyPitchX As Double
        Dim KeyPitchY As Double
        Dim KeyWidth As Double
        Dim KeyHeight As Double
    End Structure
    '0:NP320(24) 1:TD720(30) 2:TD710(18) 3:TD618(181)の順。単位はミリ（シートを4分割した各エリアに名前行とキー行が収まる）
    Public InitialData() As InitialDataStrut = { _
        New InitialDataStrut With {.BGDispImageFileName = "NP320_Disp.jpg", .BGPrintImageFileName = "NP320_Print.jpg", .ScreenSize = New SizeF(270, 180), .BasePos = New PointF(18.5F, 20), _
            .BaseLinePos = New PointF(2, 3), .NameLabelPos = New PointF(5, 4), .NumOfLineKey = 24, .LineKeyStartPos = New PointF(5, 12), .KeyPitchX = 21, .KeyPitchY = 16, .KeyWidth = 17, .KeyHeight = 5}, _
        New InitialDataStrut With {.BGDispImageFileName = "TD720_Disp.jpg", .BGPrintImageFileName = "TD720_Print.jpg", .ScreenSize = New SizeF(270, 180), .BasePos = New PointF(18.5F, 20), _
            .BaseLinePos = New PointF(2, 3), .NameLabelPos = New PointF(5, 4), .NumOfLineKey = 30, .LineKeyStartPos = New PointF(5, 12), .KeyPitchX = 21, .KeyPitchY = 14, .KeyWidth = 17, .KeyHeight = 5}, _
        New InitialDataStrut With {.BGDispImageFileName = "TD710_Disp.jpg", .BGPrintImageFileName = "TD710_Print.jpg", .ScreenSize = New SizeF(270, 180), .BasePos = New PointF(18.5F, 20), _
            .BaseLinePos = New PointF(2, 3), .NameLabelPos = New PointF(5, 4), .NumOfLineKey = 18, .LineKeyStartPos = New PointF(5, 12), .KeyPitchX = 21, .KeyPitchY = 20, .KeyWidth = 17, .KeyHeight = 5}, _
        New InitialDataStrut With {.BGDispImageFileName = "TD618_Disp.jpg", .BGPrintImageFileName = "TD618_Print.jpg", .ScreenSize = New SizeF(270, 180), .BasePos = New PointF(18.5F, 20), _
            .BaseLinePos = New PointF(2, 3), .NameLabelPos = New PointF(5, 4), .NumOfLineKey = 18, .LineKeyStartPos = New PointF(5, 12), .KeyPitchX = 21, .KeyPitchY = 18, .KeyWidth = 17, .KeyHeight = 5}}
    Public CurrentDir As String                                             '実行時にディレクトリをセットする
    ''' <summary>
    ''' Cycles through 0-9, advancing by one after each printed page, so consecutive pages get
    ''' differently coloured crosses from GetBaseLinePen.
    ''' </summary>
    Dim BaseLinePenNumber As Integer                                        'Xラインの色を印刷時は１行ずつ変える

    '機種情報を持つ為の構造体(XML経由で設定可能)
    Public IniConfigFileName As String = "ini.xml"                      'ファイル名
    ''' <summary>
    ''' CategoryDisp maps a category element name to its display text. SheetInfo maps a category
    ''' name to a Hashtable keyed by sheet code whose values are SheetStructure entries.
    ''' </summary>
    Public Structure ApplicationInfo
        Public strType As String
        Public CompanyName As String
        Public ProductName As String
        Public VerInfo As String
        Public Copyright As String
        Public HelpIconName As String                                '機種選択の為のダイアログのHelpボタン用アイコンを設定する
        Public CategoryDisp As Hashtable
        Public SheetInfo As Hashtable
    End Structure
    Public AppInfo As ApplicationInfo

    '印刷モード（ShowPrintDialogの引数）
    Public Enum PrintMode
        Preview = 0                                                         'キー塗り・文字・十字線を印刷
        PrintMark = 1                                                       '十字線のみ印刷
    End Enum

    ''' <summary>
    ''' Each call builds a new PrintDocument, so PrintPage handlers from earlier calls never pile up
    ''' on one document. The static pd keeps the previous document only to carry its printer
    ''' settings into the next dialog. The page prints only when the dialog returns OK.
    ''' </summary>
    Public Sub ShowPrintDialog(mode As PrintMode)
        Static pd As PrintDocument = Nothing
        Dim td As New PrintDocument
        If Not (pd Is Nothing) Then td.PrinterSettings = pd.PrinterSettings
        pd = td
        td.DefaultPageSettings.Landscape = True
        ' Preview prints the label text and the cross; PrintMark prints only the cross. Any other
        ' value attaches no handler.
        Select Case mode
            Case PrintMode.Preview
                AddHandler td.PrintPage, AddressOf pd_NormalPrint
            Case PrintMode.PrintMark
                AddHandler td.PrintPage, AddressOf pd_BasePrint
        End Select
        Dim dlg As New PrintDialog
        dlg.Document = td
        If dlg.ShowDialog() = DialogResult.OK Then td.Print()
    End Sub
    ''' <summary>
    ''' The four areas are drawn first and the alignment cross last, so the cross lies on top of any
    ''' key fills. Setting the page unit to millimetres before drawing makes every stored position a
    ''' millimetre value.
    ''' </summary>
    Private Sub pd_NormalPrint(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        e.Graphics.Clear(Color.White)
        e.Graphics.PageUnit = System.Drawing.GraphicsUnit.Millimeter
        DrawToPrintPage(e.Graphics, LineKeyData1)
        DrawToPrintPage(e.Graphics, LineKeyData2)
        DrawToPrintPage(e.Graphics, LineKeyData3)
        DrawToPrintPage(e.Graphics, LineKeyData4)
        DrawToPrintPage(e.Graphics)
        '印刷色を変更
        BaseLinePenNumber += 1
        BaseLinePenNumber = BaseLinePenNumber Mod 10
        e.HasMorePages = False
    End Sub
    ''' <summary>
    ''' Each item's page position is its stored millimetre position plus BasePrintPosition minus 5
    ''' mm. For example, an origin of (18.5, 20) becomes (13.5, 15). Fonts are rebuilt from the
    ''' controls' name and size only, so style is not carried over.
    ''' </summary>
    Private Sub DrawToPrintPage(ByRef gr As Graphics, ByRef lineKey As LineKyeDataClass)
        Dim br As SolidBrush
        Dim drawFont As Font
        Dim drawToPage As PointF
        Dim rctf As RectangleF
        Dim sf As StringFormat = New StringFormat
        '
        drawToPage = BasePrintPosition
        '文字を中央に
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        sf.FormatFlags = StringFormatFlags.NoWrap
        '
        drawToPage.X += -5      'ボタン板のサイズ（名前のための部分３ミリ＋XYライン部分の２ミリ）
        drawToPage.Y += -5      'ボタン板のサイズ（名前のための部分３ミリ＋XYライン部分の２ミリ）
        ' The extension number and the name are drawn at a single point, without a bounding box or
        ' shrinking, so long text can run past its area.
        drawFont = New Font(lineKey.extensionNumberLabel.Font.Name, lineKey.extensionNumberLabel.Font.Size)
        br = New SolidBrush(lineKey.extensionNumberLabel.ForeColor)
        gr.DrawString(lineKey.extensionNumberLabel.Text, drawFont, br, lineKey.extensionNumberPt.X + drawToPage.X, lineKey.extensionNumberPt.Y + drawToPage.Y)
        drawFont.Dispose()
        br.Dispose()

        drawFont = New Font(lineKey.nameTextBox.Font.Name, lineKey.nameTextBox.Font.Size)
        br = New SolidBrush(lineKey.nameTextBox.ForeColor)
        gr.DrawString(lineKey.nameTextBox.Text, drawFont, br, lineKey.namePt.X + drawToPage.X, lineKey.namePt.Y + drawToPage.Y)
        drawFont.Dispose()
        br.Dispose()

        ' Each key is drawn as a background fill of DrawingKeyTextSize, with the text centred in
        ' the same rectangle on a single line. Before drawing, the font is shrunk until the text
        ' fits.
        For i As Integer = 0 To NumOfLineKey - 1
            br = New SolidBrush(lineKey.lineKey(i).BackColor)
            gr.FillRectangle(br, New RectangleF(lineKey.lineKeyPt(i).X + drawToPage.X, lineKey.lineKeyPt(i).Y + drawToPage.Y, DrawingKeyTextSize.Width, DrawingKeyTextSize.Height))
            br.Dispose()
            drawFont = New Font(lineKey.lineKey(i).Font.Name, lineKey.lineKey(i).Font.Size)
            br = New SolidBrush(lineKey.lineKey(i).ForeColor)
            rctf = New RectangleF(lineKey.lineKeyPt(i).X + drawToPage.X, lineKey.lineKeyPt(i).Y + drawToPage.Y, DrawingKeyTextSize.Width, DrawingKeyTextSize.Height)
            ' drawFont is passed ByRef, so after this call it refers to the shrunk font that
            ' SetPrintSize created. The Dispose two lines below therefore releases that shrunk
            ' font.
            SetPrintSize(gr, lineKey.lineKey(i).Text, drawFont, New SizeF(DrawingKeyTextSize.Width, DrawingKeyTextSize.Height), sf)
            gr.DrawString(lineKey.lineKey(i).Text, drawFont, br, rctf, sf)
            drawFont.Dispose()
            br.Dispose()
        Next i
        sf.Dispose()
    End Sub

    ''' <summary>
    ''' Prints only the cross on a blank page and advances the pen colour in the same way as a full
    ''' print.
    ''' </summary>
    Private Sub pd_BasePrint(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        e.Graphics.Clear(Color.White)
        DrawToPrintPage(e.Graphics)
        '印刷色を変更
        BaseLinePenNumber += 1
        BaseLinePenNumber = BaseLinePenNumber Mod 10
        e.HasMorePages = False
    End Sub
    ''' <summary>
    ''' The cross is centred on the shifted origin plus BaseLinePos, with arms reaching 5 mm each
    ''' way. For example, an origin of (18.5, 20) and a BaseLinePos of (2, 3) give a centre of
    ''' (15.5, 18) and two 10 mm lines.
    ''' </summary>
    Private Sub DrawToPrintPage(ByVal gr As Graphics)
        Dim drawToPage As PointF
        Dim bp As Pen

        drawToPage = BasePrintPosition

        drawToPage.X += -5      'ボタン板のサイズ（名前のための部分３ミリ＋XYライン部分の２ミリ）
        drawToPage.Y += -5      'ボタン板のサイズ（名前のための部分３ミリ＋XYライン部分の２ミリ）

        ' GetBaseLinePen returns a new Pen each time, so this routine owns it and disposes it
        ' after both lines are drawn.
        bp = GetBaseLinePen()
        gr.PageUnit = GraphicsUnit.Millimeter
        With drawToPage
            Dim tx As Double = .X + BaseLinePos.X
            Dim ty As Double = .Y + BaseLinePos.Y
            gr.DrawLine(bp, New PointF(CSng(tx), CSng(ty - 5)), New PointF(CSng(tx), CSng(ty + 5)))
            gr.DrawLine(bp, New PointF(CSng(tx - 5), CSng(ty)), New PointF(CSng(tx + 5), CSng(ty)))
        End With
        bp.Dispose()

    End Sub

    ''' <summary>
    ''' Indexes 1-9 pick named colours, and 0 or any other value falls to red. Only the colour is
    ''' taken from the shared system pen. A new 0.2-wide pen is built from it, which is 0.2 mm under
    ''' a millimetre page unit, and the caller must dispose it.
    ''' </summary>
    Public Function GetBaseLinePen() As Pen
        Dim pn As Pen

        Select Case BaseLinePenNumber
            Case 1
                pn = Pens.Blue
            Case 2
                pn = Pens.Brown
            Case 3
                pn = Pens.GreenYellow
            Case 4
                pn = Pens.Pink
            Case 5
                pn = Pens.Purple
            Case 6
                pn = Pens.Orange
            Case 7
                pn = Pens.Navy
            Case 8
                pn = Pens.Orchid
            Case 9
                pn = Pens.Gray
            Case Else
                pn = Pens.Red
        End Select
        pn = New Pen(pn.Color, 0.2F)
        Return pn
    End Function
    ''' <summary>
    ''' Shrinks fnt in 0.1 pt steps until the text measures strictly smaller than Size in both
    ''' directions. The measuring box is twice the target, so an oversized result is reported rather
    ''' than clipped. Example: a 9 pt caption that first fits at 7.5 pt takes 15 reductions. Each
    ''' new font has regular style, and each font it replaces, the one passed in too, is disposed.
    ''' </summary>
    Public Sub SetPrintSize(ByRef gr As System.Drawing.Graphics, ByRef text As String, ByRef fnt As System.Drawing.Font, ByRef Size As SizeF, ByRef Format As System.Drawing.StringFormat)
        Dim drawingMeasure As SizeF
        ' The loop ends either when the text fits, through Exit Sub, or when the size reaches
        ' zero. The fit test on the next line needs both the width and the height to be strictly
        ' smaller than the target.
        Do While fnt.Size > 0
            drawingMeasure = gr.MeasureString(text, fnt, New SizeF(Size.Width * 2, Size.Height * 2), Format)
            If drawingMeasure.Width < Size.Width And drawingMeasure.Height < Size.Height Then Exit Sub
            Dim smaller As Font = New Font(fnt.Name, CSng(fnt.Size - 0.1))
            fnt.Dispose()
            fnt = smaller
        Loop
    End Sub


    '    文字位置情報を持つための構造体
    Public Structure LineKeyDataStructure
        Dim extensionNumberLabel As Label
        Dim extensionNumberPt As PointF
        Dim nameTextBox As TextBox
        Dim namePt As PointF
        Dim BtnAllCopy As Button
        Dim BtnAllPaste As Button
        Dim lineKeyTextBox() As TextBox
        Dim lineKeyPt() As PointF
        Dim PrintingNameFont As Drawing.Font
        Dim PrintingKeyFont() As Drawing.Font
    End Structure

    ''' <summary>
    ''' Holds one area of the sheet: the controls the user edits and the millimetre positions where
    ''' their text is printed. The sheet code given to the constructor fixes the number of keys and
    ''' their layout.
    ''' </summary>
    Public Class LineKyeDataClass
        Dim DataLength As Integer
        Dim LineKeyData As LineKeyDataStructure
        Dim lineKeyTextBox() As TextBox                                 '文字位置情報LineKeyDataStructureでは該当部分の長さ(NumOfLineKey)が確定しないため

        Public ReadOnly Property extensionNumberLabel() As Label
            Get
                Return LineKeyData.extensionNumberLabel
            End Get
        End Property

        Public Property nameTextBox() As TextBox
            Get
                Return LineKeyData.nameTextBox
            End Get
            Set(tb As TextBox)
                LineKeyData.nameTextBox = tb
            End Set
        End Property
        ''' <summary>
        ''' Arrays are reference types, so callers get the stored array itself. Assigning to an
        ''' element, as OpenAsFileName does, changes this object's keys directly.
        ''' </summary>
        Public ReadOnly Property lineKey() As TextBox()
            Get
                Return LineKeyData.lineKeyTextBox
                'これは参照であって複写ではない？
            End Get
        End Property

        ''' <summary>
        ''' PointF is a structure, so this returns a copy. Changing the returned value leaves the
        ''' stored position unchanged. The same holds for extensionNumberPt.
        ''' </summary>
        Public ReadOnly Property namePt() As PointF
            Get
                Return LineKeyData.namePt
            End Get
        End Property
        Public ReadOnly Property lineKeyPt() As PointF()
            Get
                Return LineKeyData.lineKeyPt
            End Get
        End Property
        Public ReadOnly Property extensionNumberPt() As PointF
            Get
                Return LineKeyData.extensionNumberPt
            End Get
        End Property
        Public Property PrintingNameFont() As Drawing.Font
            Get
                Return LineKeyData.PrintingNameFont
            End Get
            Set(value As Drawing.Font)
                LineKeyData.PrintingNameFont = value
            End Set
        End Property
        Public ReadOnly Property PrintingKeyFont() As Drawing.Font()
            Get
                Return LineKeyData.PrintingKeyFont
            End Get
        End Property
        Public Property BtnAllCopy() As Button
            Get
                Return LineKeyData.BtnAllCopy
            End Get
            Set(value As Button)
                LineKeyData.BtnAllCopy = value
            End Set
        End Property
        Public Property BtnAllPaste() As Button
            Get
                Return LineKeyData.BtnAllPaste
            End Get
            Set(value As Button)
                LineKeyData.BtnAllPaste = value
            End Set
        End Property


        'index...エリア番号(0-3)　sheetCode...シートコード（キー数と位置はシートのInitialDataから決める）
        Public Sub New(ByVal index As Integer, ByVal sheetCode As Integer)
            ' The order of this code array must match the row order of InitialData. A sheet code
            ' that is not in the array gives an index of -1, and reading InitialData(-1) throws
            ' before any controls are created.
            Dim InitData As InitialDataStrut = InitialData(Array.IndexOf(New Integer() {SHEET_CODE_NP320, SHEET_CODE_TD720, SHEET_CODE_TD710, SHEET_CODE_TD618}, sheetCode))
            DataLength = InitData.NumOfLineKey
            LineKeyData.extensionNumberLabel = New Label
            LineKeyData.nameTextBox = New TextBox
            LineKeyData.BtnAllCopy = New Button
            LineKeyData.BtnAllPaste = New Button
            ' The key text boxes and the position and font arrays all hold DataLength entries, the
            ' key count of the sheet code's table row.
            ReDim LineKeyData.lineKeyTextBox(DataLength - 1)
            For i As Integer = 0 To DataLength - 1
                LineKeyData.lineKeyTextBox(i) = New TextBox
            Next i
            ReDim LineKeyData.lineKeyPt(DataLength - 1)
            ReDim LineKeyData.PrintingKeyFont(DataLength - 1)
            SetObjectPosition(index, InitData)
        End Sub

        'インデックスをパラメータとして、そのインデックスで予定されるシートの適切な場所に設定する
        Private Sub SetObjectPosition(ByVal index As Integer, ByRef InitData As InitialDataStrut)
            Dim row As Integer
            Dim col As Integer
            Dim indexNum As Integer
            Dim objX As Double
            Dim objY As Double
            Dim KeyGroupCount As Integer

            ' Areas form a two-by-two grid: index Mod 2 selects the column and Int(index / 2)
            ' selects the row. For index 3 on a 270 x 180 sheet, objX = 1 * 135 = 135 and objY =
            ' Int(1.5) * 90 = 90.
            objX = (index Mod 2) * (InitData.ScreenSize.Width / 2)
            objY = Int(index / 2) * (InitData.ScreenSize.Height / 2)
            ' Keys are laid out six to a row, so the table counts 24, 30 and 18 give 4, 5 and 3
            ' rows. Each count divides by six, so every key gets a position.
            KeyGroupCount = CInt(Int(InitData.NumOfLineKey / 6))  '規定では１グループ４～９個だが、面倒くさいので６個に特化

            LineKeyData.extensionNumberPt.X = CSng(objX + InitData.NameLabelPos.X)
            LineKeyData.extensionNumberPt.Y = CSng(objY + InitData.NameLabelPos.Y)
            ' The name starts 16 mm to the right of the extension number and on the same Y.
            LineKeyData.namePt.X = CSng(objX + InitData.NameLabelPos.X + 16)    '外線番号の欄３行分（＝１６ミリ）だけ空ける
            LineKeyData.namePt.Y = CSng(objY + InitData.NameLabelPos.Y)

            indexNum = 0
            For row = 0 To KeyGroupCount - 1
                For col = 0 To 5
                    ' Continuing the index 3 example with NP320 geometry, key 7 is row 1, column
                    ' 1. Its X is 135 + 5 + 1 * 21 = 161 and its Y is 90 + 12 + 1 * 16 = 118.
                    LineKeyData.lineKeyPt(indexNum).X = CSng(objX + InitData.LineKeyStartPos.X + col * InitData.KeyPitchX)
                    LineKeyData.lineKeyPt(indexNum).Y = CSng(objY + InitData.LineKeyStartPos.Y + row * InitData.KeyPitchY)
                    indexNum += 1
                Next col
            Next row
        End Sub
    End Class
    '    シートの名前毎の情報をファイルに読み出した状態で保持する為の構造体
    Public Structure SheetStructure
        Dim SheetNumber As Integer
        Dim DisplayName As String
        Dim ToolTip As String
    End Structure
    ''' <summary>
    ''' Writes the current document as XML and returns True, or traces the exception and returns
    ''' False. Once Save has started, a failure may leave a partly written file.
    ''' </summary>
    Public Function SaveAsFileName(fileName As String) As Boolean
        Dim Doc As XmlDocument = New XmlDocument
        Dim xmlDec As XmlDeclaration
        Dim Attr As XmlAttribute
        Dim elem As XmlElement
        Dim xmlRoot As XmlElement
        SaveAsFileName = True
        ' Every element is created with the prefix LineKey under this namespace URI.
        ' OpenAsFileName walks child nodes and reads attributes, so it does not depend on these
        ' names.
        Const xmlns As String = "http://www.w3.org/1999/xhtml"

        Try
            '
            xmlDec = Doc.CreateXmlDeclaration("1.0", "UTF-8", Nothing)
            Doc.AppendChild(xmlDec)
            xmlRoot = Doc.CreateElement("LineKey", "record", xmlns)
            Doc.AppendChild(xmlRoot)
            '要素に属性を追加するには、先に属性を生成して、XmlAttribute.Valueにセットしてから、
            '要素の属性として追加します。
            Attr = Doc.CreateAttribute("id")
            Attr.Value = "0"
            xmlRoot.Attributes.Append(Attr)
            ' CStr formats with the current culture, and OpenAsFileName reads the values back with
            ' CDbl, which also uses the current culture. Files therefore read back as written when
            ' saved and opened under the same culture.
            xmlRoot.SetAttribute("BasePosX", CStr(BasePrintPosition.X))
            xmlRoot.SetAttribute("BasePosY", CStr(BasePrintPosition.Y))
            xmlRoot.SetAttribute("SheetType", SheetCode.ToString())

            '新しい要素を生成します
            elem = Doc.CreateElement("LineKey", "S1", xmlns)
            elem.SetAttribute("sheet", "1")
            xmlRoot.AppendChild(elem)
            WriteLineKeyToXML(LineKeyData1, Doc, elem, xmlns)

            '新しい要素を生成します
            elem = Doc.CreateElement("LineKey", "S2", xmlns)
            elem.SetAttribute("sheet", "2")
            xmlRoot.AppendChild(elem)
            WriteLineKeyToXML(LineKeyData2, Doc, elem, xmlns)

            '新しい要素を生成します
            elem = Doc.CreateElement("LineKey", "S3", xmlns)
            elem.SetAttribute("sheet", "3")
            xmlRoot.AppendChild(elem)
            WriteLineKeyToXML(LineKeyData3, Doc, elem, xmlns)

            '新しい要素を生成します
            elem = Doc.CreateElement("LineKey", "S4", xmlns)
            elem.SetAttribute("sheet", "4")
            xmlRoot.AppendChild(elem)
            WriteLineKeyToXML(LineKeyData4, Doc, elem, xmlns)

            'XMLファイルを保存します
            Doc.Save(fileName)

        Catch ex As Exception
            Trace.WriteLine(ex.Message)
            SaveAsFileName = False
        End Try

    End Function
    ''' <summary>
    ''' The name and each key become sibling elements under the sheet element. Their element names
    ''' come from the controls' Name properties, and the type attribute ("name" or "key") is what
    ''' the reader dispatches on.
    ''' </summary>
    Private Sub WriteLineKeyToXML(ByRef lineKey As LineKyeDataClass, ByRef document As XmlDocument, ByRef root As XmlElement, ByVal xmlns As String)
        Dim child As XmlElement
        Dim text As XmlText
        Dim i As Integer
        '新しい要素を生成します
        '（第2引数：localname, 第3引数：namespaceURI、第1引数：接頭辞）
        Dim elem As XmlElement
        '新しい要素を生成します
        elem = document.CreateElement("LineKey", lineKey.nameTextBox.Name, xmlns)
        elem.SetAttribute("type", "name")
        root.AppendChild(elem)

        Dim txt As XmlText
        txt = document.CreateTextNode(lineKey.nameTextBox.Text)
        elem.AppendChild(txt)

        For i = 0 To NumOfLineKey - 1
            child = document.CreateElement("LineKey", lineKey.lineKey(i).Name, xmlns)
            child.SetAttribute("type", "key")
            child.SetAttribute("num", i.ToString())
            ' Colours are stored as signed ARGB integers in decimal. Opaque white is written as -1
            ' and opaque black as -16777216, and Integer.Parse in OpenAsFileName turns them back
            ' into the same colours.
            child.SetAttribute("bgcolor", lineKey.lineKey(i).BackColor.ToArgb().ToString())
            child.SetAttribute("frcolor", lineKey.lineKey(i).ForeColor.ToArgb().ToString())
            root.AppendChild(child)
            text = document.CreateTextNode(lineKey.lineKey(i).Text)
            child.AppendChild(text)
        Next

    End Sub
    ''' <summary>
    ''' Rebuilds LineKeyData1-4 from a file written by SaveAsFileName and returns True on success.
    ''' Any exception, including a missing or non-numeric attribute, is traced and turns the result
    ''' into False.
    ''' </summary>
    Public Function OpenAsFileName(fileName As String) As Boolean
        Dim xmlDoc As New XmlDocument()
        Dim isabnormal As Boolean
        Dim sheetnum As Integer
        Dim KeyNum As Integer
        Dim PrintObject As LineKyeDataClass
        Dim PropatyObject As TextBox
        Dim PointOffset As PointF
        Dim SheetType As Integer
        Dim InitialDataStruct As InitialDataStrut
        Dim KeyNumber As Integer = 0
        Dim BackColorName As String
        Dim FrontColorName As String
        Dim ElementString As String
        BackColorName = ""
        FrontColorName = ""
        isabnormal = False
        Try
            Dim Node, elem, cmp As XmlElement
            Dim TextNode As XmlNode
            ' With no resolver, XmlDocument does not fetch external DTDs or entities while
            ' loading.
            xmlDoc.XmlResolver = Nothing
            xmlDoc.Load(fileName)
            'ノードの取得
            Node = xmlDoc.DocumentElement
            PointOffset.X = CSng(CDbl(Node.GetAttribute("BasePosX")))
            PointOffset.Y = CSng(CDbl(Node.GetAttribute("BasePosY")))

            '対応するシートの読み出し
            SheetType = CInt(Int(Node.GetAttribute("SheetType")))
            ' Only the four known sheet codes are accepted. Any other value ends the load as a
            ' failure, before any area object has been built.
            If Not (SheetType = SHEET_CODE_NP320 Or SheetType = SHEET_CODE_TD710 Or SheetType = SHEET_CODE_TD720 Or SheetType = SHEET_CODE_TD618) Then
                Throw New Exception("Undefined Num of LineKey")
            End If
            '
            Select Case SheetType
                Case SHEET_CODE_NP320
                    InitialDataStruct = InitialData(0)
                Case SHEET_CODE_TD720
                    InitialDataStruct = InitialData(1)
                Case SHEET_CODE_TD710
                    InitialDataStruct = InitialData(2)
                Case SHEET_CODE_TD618
                    InitialDataStruct = InitialData(3)
                Case Else
                    InitialDataStruct = InitialData(0)
            End Select

            ' Keys whose num attribute falls outside 0 to KeyNumber - 1 are skipped rather than
            ' raising an error.
            KeyNumber = InitialDataStruct.NumOfLineKey

            'ノードの走査
            elem = CType(Node.FirstChild(), XmlElement)
            While (Not elem Is Nothing)
                sheetnum = CInt(elem.GetAttribute("sheet"))
                ' Sheet numbers outside 1-4 are skipped without building an object, so only four
                ' areas can ever be filled.
                If ((sheetnum <= 0) Or (5 <= sheetnum)) Then        '読み込んだシート数が許容範囲を超えていた場合
                    '仕方がないので次を読む
                    elem = CType(elem.NextSibling(), XmlElement)
                    Continue While
                End If
                ' Each sheet element gets a fresh object positioned for area sheetnum - 1, so
                ' items missing from the file keep that object's default text and colours.
                PrintObject = New LineKyeDataClass((sheetnum - 1), SheetType)

                ' 子ノードが無くなるまで繰り返し
                '   Textフィールドにフォントサイズが大きい文字が書かれていると無限ループが発生する
                '   原因は、コントロールに対してすることはすべてやってしまおうとするため、コントロール内に大きい文字が書かれていると
                '   サイズ1にしようとして、サイズを大きい文字にあわせるため、サイズをいくらでも大きくしてしまう場合がある
                '   そのため、元データ読込中はフォントサイズは読み込まない
                cmp = CType(elem.FirstChild(), XmlElement)
                While (Not cmp Is Nothing)
                    TextNode = cmp.FirstChild

                    ElementString = cmp.GetAttribute("type")
                    Select Case ElementString
                        Case "name"
                            If Not TextNode Is Nothing Then
                                PropatyObject = PrintObject.nameTextBox
                                PropatyObject.Text = TextNode.Value  '子ノードの値を表示します
                                PrintObject.nameTextBox = PropatyObject
                            End If
                        Case "key"
                            KeyNum = CInt(cmp.GetAttribute("num"))
                            If ((0 <= KeyNum) And (KeyNum < KeyNumber)) Then
                                PropatyObject = PrintObject.lineKey(KeyNum)
                                BackColorName = cmp.GetAttribute("bgcolor")
                                ' An empty or missing colour attribute leaves the new text box's
                                ' default colour in place.
                                If BackColorName <> "" Then
                                    PropatyObject.BackColor = Drawing.Color.FromArgb(Integer.Parse(BackColorName))
                                End If
                                FrontColorName = cmp.GetAttribute("frcolor")
                                If FrontColorName <> "" Then
                                    PropatyObject.ForeColor = Drawing.Color.FromArgb(Integer.Parse(FrontColorName))
                                End If
                                If TextNode Is Nothing = False Then
                                    PropatyObject.Text = TextNode.Value  '子ノードの値を表示します
                                End If
                                PrintObject.lineKey(KeyNum) = PropatyObject
                            End If
                    End Select
                    cmp = CType(cmp.NextSibling(), XmlElement)
                End While

                ' Areas are assigned to the module fields as soon as they are read. A later error
                ' therefore leaves these already-read areas in place, while SheetCode,
                ' NumOfLineKey and BasePrintPosition change only in the success branch below. A
                ' repeated sheet number is overwritten by the last one read.
                Select Case sheetnum
                    Case 1
                        LineKeyData1 = PrintObject
                    Case 2
                        LineKeyData2 = PrintObject
                    Case 3
                        LineKeyData3 = PrintObject
                    Case 4
                        LineKeyData4 = PrintObject
                End Select
                elem = CType(elem.NextSibling(), XmlElement)
            End While
        Catch ex As XmlException
            Trace.WriteLine(ex.Message)
            isabnormal = True
        Catch ex As Exception
            Trace.WriteLine(ex.Message)
            isabnormal = True
        Finally
            ' The Finally block runs on both paths. The sheet code, key count and origin are
            ' committed only when no exception occurred, and they are taken from the same table
            ' row that sized the key arrays.
            If isabnormal Then      '異常パスを通ってきた場合
                OpenAsFileName = False
            Else
                'ここに正常終了時の処理を記載
                OpenAsFileName = True
                SheetCode = SheetType
                NumOfLineKey = InitialDataStruct.NumOfLineKey
                BasePrintPosition = PointOffset
            End If
        End Try

    End Function

    Public Sub CopyCurrentDataToPreviousArea()
        ' LineKeyData1-4 are class references, so the saved copies share the same objects and
        ' controls. Edits made through the current data also appear here; only replacing the
        ' objects, as OpenAsFileName does, leaves the previous ones intact.
        PrevSheetCode = SheetCode
        PrevNumOfLineKey = NumOfLineKey
        PrevBasePrintPosition = BasePrintPosition
        PrevLineKeyData1 = LineKeyData1
        PrevLineKeyData2 = LineKeyData2
        PrevLineKeyData3 = LineKeyData3
        PrevLineKeyData4 = LineKeyData4
    End Sub
    ''' <summary>
    ''' Restores whatever CopyCurrentDataToPreviousArea last stored. If that method has never run,
    ''' the current data becomes zero values and Nothing.
    ''' </summary>
    Public Sub CopyPreviousAreaToCurrentData()
        SheetCode = PrevSheetCode
        NumOfLineKey = PrevNumOfLineKey
        BasePrintPosition = PrevBasePrintPosition
        LineKeyData1 = PrevLineKeyData1
        LineKeyData2 = PrevLineKeyData2
        LineKeyData3 = PrevLineKeyData3
        LineKeyData4 = PrevLineKeyData4
    End Sub

    ''' <summary>
    ''' The file name is relative, so it is resolved against the current working directory. When the
    ''' file is absent, a default file is written and AppInfo is filled from the defaults instead of
    ''' being read.
    ''' </summary>
    Public Function LoadAppConfiguration() As Boolean
        LoadAppConfiguration = True
        If Not File.Exists(IniConfigFileName) Then
            LoadAppConfiguration = CraeteIniFile(IniConfigFileName, AppInfo)
        Else
            LoadAppConfiguration = LoadIniFile(IniConfigFileName, AppInfo)
        End If
    End Function

    'AppConfig.xmlファイルの読み込み
    Private Function LoadIniFile(ByVal FileName As String, ByRef ai As ApplicationInfo) As Boolean
        Dim xmlDoc As XmlDocument
        Dim Node As XmlElement
        Dim SubNode As XmlElement
        Dim cmp As XmlElement

        LoadIniFile = True
        ai.CategoryDisp = New Hashtable
        ai.SheetInfo = New Hashtable
        ai.SheetInfo.Add(SHEET_CATEGORY_NP320, New Hashtable)
        ai.SheetInfo.Add(SHEET_CATEGORY_PLATIA, New Hashtable)
        ai.SheetInfo.Add(SHEET_CATEGORY_CROSCORE, New Hashtable)
        ai.SheetInfo.Add(SHEET_CATEGORY_IPOFFICE, New Hashtable)
        ai.SheetInfo.Add(SHEET_CATEGORY_TD618, New Hashtable)

        xmlDoc = New XmlDocument()
        xmlDoc.XmlResolver = Nothing
        Try
            xmlDoc.Load(FileName)
            'ノードの取得
            Node = xmlDoc.DocumentElement
            ai.strType = Node.GetAttribute("type")
            'ノードの走査
            SubNode = CType(Node.FirstChild(), XmlElement)
            While Not SubNode Is Nothing
                Select Case SubNode.Name
                    Case "AppInfo"
                        ai.CompanyName = SubNode.GetAttribute("CompanyName")
                        ai.ProductName = SubNode.GetAttribute("ProductName")
                        ai.VerInfo = SubNode.GetAttribute("ProductVersion")
                        ai.Copyright = SubNode.GetAttribute("Copyright")

                    Case "HelpIcon"
                        ai.HelpIconName = SubNode.GetAttribute("name")

                    ' Each child of the Sheet element is passed on as a category node in its own
                    ' right.
                    Case "Sheet"            '子ノードの走査
                        cmp = CType(SubNode.FirstChild(), XmlElement)
                        ReadSheetCategory(cmp, ai.CategoryDisp, ai.SheetInfo)

                End Select
                If Not LoadIniFile Then Exit While
                SubNode = CType(SubNode.NextSibling(), XmlElement)
            End While
        Catch ex As Exception
            MessageBox.Show(ex.Message())
            LoadIniFile = False
        End Try
    End Function

    ''' <summary>
    ''' Every category element gets a display entry, even one with an unknown name. Only the five
    ''' known names have their sheet entries read. A repeated category name makes Hashtable.Add
    ''' throw, which aborts LoadIniFile.
    ''' </summary>
    Private Sub ReadSheetCategory(ByRef SubNode As XmlElement, ByRef CategoryDisp As Hashtable, ByVal CategoryAsSheet As Hashtable)
        Dim tmp As String
        While (SubNode IsNot Nothing)
            tmp = SubNode.GetAttribute("Disp")
            ' A missing Disp attribute falls back to the element name, so a plain TD618 element is
            ' shown as "TD618".
            If tmp = "" Then tmp = SubNode.Name
            CategoryDisp.Add(SubNode.Name, tmp)
            Select Case SubNode.Name
                Case SHEET_CATEGORY_NP320
                    ReadSheetInfo(CType(SubNode.FirstChild(), XmlElement), CType(CategoryAsSheet.Item(SHEET_CATEGORY_NP320), Hashtable))
                Case SHEET_CATEGORY_TD618
                    ReadSheetInfo(CType(SubNode.FirstChild(), XmlElement), CType(CategoryAsSheet.Item(SHEET_CATEGORY_TD618), Hashtable))
                Case SHEET_CATEGORY_PLATIA
                    ReadSheetInfo(CType(SubNode.FirstChild(), XmlElement), CType(CategoryAsSheet.Item(SHEET_CATEGORY_PLATIA), Hashtable))
                Case SHEET_CATEGORY_CROSCORE
                    ReadSheetInfo(CType(SubNode.FirstChild(), XmlElement), CType(CategoryAsSheet.Item(SHEET_CATEGORY_CROSCORE), Hashtable))
                Case SHEET_CATEGORY_IPOFFICE
                    ReadSheetInfo(CType(SubNode.FirstChild(), XmlElement), CType(CategoryAsSheet.Item(SHEET_CATEGORY_IPOFFICE), Hashtable))
            End Select
            SubNode = CType(SubNode.NextSibling(), XmlElement)
        End While
    End Sub

    ''' <summary>
    ''' Reads SheetInfo elements into the given table, keyed by sheet code. Unknown codes are
    ''' skipped, and a bad number or a duplicate code is traced and skipped without stopping the
    ''' remaining entries.
    ''' </summary>
    Private Sub ReadSheetInfo(ByRef SubNode As XmlElement, ByRef InfoAsSheet As Hashtable)
        While (SubNode IsNot Nothing)
            Dim cmp As XmlElement
            Dim sheetNo As Integer
            Dim sheetdata As SheetStructure
            cmp = SubNode
            ' The cursor moves on before the current node is processed, so the Continue While
            ' below and the Catch path both still reach the next sibling.
            SubNode = CType(SubNode.NextSibling(), XmlElement)
            ' Resets the structure so that no field from the previous entry is carried into this
            ' one.
            sheetdata = Nothing
            Try
                Select Case cmp.Name
                    Case "SheetInfo"
                        sheetNo = CInt(Int(cmp.GetAttribute("SheetNumber")))
                        If Not (sheetNo = SHEET_CODE_NP320 Or sheetNo = SHEET_CODE_TD710 Or sheetNo = SHEET_CODE_TD720 Or sheetNo = SHEET_CODE_TD618) Then
                            Continue While
                        End If
                        sheetdata.SheetNumber = sheetNo
                        sheetdata.DisplayName = cmp.GetAttribute("DisplayName")
                        sheetdata.ToolTip = cmp.GetAttribute("ToolTip")
                        InfoAsSheet.Add(sheetNo, sheetdata)
                End Select
            Catch ex As Exception
                Trace.WriteLine(ex.Message)
            End Try
        End While
    End Sub
    'AppConfig.xmlファイルの新規作成
    Private Function CraeteIniFile(ByVal FileName As String, ByRef ai As ApplicationInfo) As Boolean
        Dim cmp As XmlElement
        Dim xmlDoc As New XmlDocument()
        Dim xmlDec As XmlDeclaration
        Dim Guide As XmlElement
        Dim HelpIcon As XmlElement
        Dim Sheet As XmlElement
        Dim section As XmlElement
        Dim sheetdata As SheetStructure
        Dim nm As String
        Dim VerInfoFull As String = ""
        CraeteIniFile = True
        ' The version comes from the entry assembly, and VerInfoFull is written to the file only.
        GetAppInfo(ai.CompanyName, ai.ProductName, ai.VerInfo, VerInfoFull, ai.Copyright)
        ai.HelpIconName = "HelpIcon.jpg"

        ai.CategoryDisp = New Hashtable
        ai.SheetInfo = New Hashtable
        Dim h1 As New Hashtable                                                 'NP320
        Dim h2 As New Hashtable                                                 'TD720
        Dim h3 As New Hashtable                                                 'TD618

        ai.CategoryDisp.Add(SHEET_CATEGORY_NP320, SHEET_CATEGORY_NP320)
        ai.CategoryDisp.Add(SHEET_CATEGORY_PLATIA, SHEET_CATEGORY_PLATIA)
        ai.CategoryDisp.Add(SHEET_CATEGORY_TD618, SHEET_CATEGORY_TD618)
        ai.SheetInfo.Add(SHEET_CATEGORY_NP320, h1)
        ' The PLATIA category holds both the 30-key and the 18-key sheet codes in a single table
        ' (h2). CrosCore and IP_OFFICE get no entries in the written file.
        ai.SheetInfo.Add(SHEET_CATEGORY_PLATIA, h2)
        ai.SheetInfo.Add(SHEET_CATEGORY_TD618, h3)
        '
        'プラグインに対する情報を与える部分（プラグイン作成者が必要とする部分）
        h1.Add(SHEET_CODE_NP320, New SheetStructure With {.SheetNumber = SHEET_CODE_NP320, .DisplayName = "4299851000-1", .ToolTip = "NP320用プリンタシート"})
        h3.Add(SHEET_CODE_TD618, New SheetStructure With {.SheetNumber = SHEET_CODE_TD618, .DisplayName = "4384853000-1", .ToolTip = "TD618用プリンタシート"})
        h2.Add(SHEET_CODE_TD720, New SheetStructure With {.SheetNumber = SHEET_CODE_TD720, .DisplayName = "4440852500-1", .ToolTip = "BIPS標準電話機(30ボタン用)プリンタシート"})
        h2.Add(SHEET_CODE_TD710, New SheetStructure With {.SheetNumber = SHEET_CODE_TD710, .DisplayName = "4440852000-1", .ToolTip = "BIPS標準電話機(18ボタン用)プリンタシート"})
        '
        Try
            xmlDec = xmlDoc.CreateXmlDeclaration("1.0", "UTF-8", Nothing)
            xmlDoc.AppendChild(xmlDec)
            ' The attributes below are read from AppInfo. When this is called from
            ' LoadAppConfiguration, ai is AppInfo passed ByRef, so both names refer to the values
            ' just set.
            Guide = xmlDoc.CreateElement("App", "Config", "http://www.w3.org/1999/xhtml")
            xmlDoc.AppendChild(Guide)
            Guide.SetAttribute("type", "peldarel")

            cmp = xmlDoc.CreateElement("AppInfo")
            cmp.SetAttribute("CompanyName", AppInfo.CompanyName)
            cmp.SetAttribute("ProductName", AppInfo.ProductName)
            cmp.SetAttribute("ProductVersion", AppInfo.VerInfo)
            cmp.SetAttribute("FullProductVersion", VerInfoFull)
            cmp.SetAttribute("Copyright", AppInfo.Copyright)
            Guide.AppendChild(cmp)

            HelpIcon = xmlDoc.CreateElement("HelpIcon")
            HelpIcon.SetAttribute("name", AppInfo.HelpIconName)
            Guide.AppendChild(HelpIcon)

            Sheet = xmlDoc.CreateElement("Sheet")
            Guide.AppendChild(Sheet)

            '機種名.xmlに相当する部分の作成(HashTableの中身が作成するxmlデータ）
            For Each nm In AppInfo.SheetInfo.Keys
                Dim dt As Hashtable = CType(AppInfo.SheetInfo.Item(nm), Hashtable)
                section = xmlDoc.CreateElement(nm)
                Sheet.AppendChild(section)
                ' HashTableエントリを出力
                For Each i As Integer In dt.Keys
                    sheetdata = CType(dt.Item(i), SheetStructure)
                    cmp = xmlDoc.CreateElement("SheetInfo")
                    cmp.SetAttribute("SheetNumber", CStr(sheetdata.SheetNumber))
                    cmp.SetAttribute("DisplayName", sheetdata.DisplayName)
                    cmp.SetAttribute("ToolTip", sheetdata.ToolTip)
                    section.AppendChild(cmp)
                Next
            Next
            xmlDoc.Save(FileName)
        Catch ex As Exception
            Trace.WriteLine(ex.Message)
            CraeteIniFile = False
        End Try
    End Function
    Private Sub GetAppInfo(ByRef CompanyName As String, ByRef ProductName As String, ByRef VerInfo As String, ByRef FullVerInfo As String, ByRef Copyright As String)
        ' アセンブリ情報の格納された Assembly オブジェクトを取得する
        Dim entryAsm As Reflection.Assembly = Reflection.Assembly.GetEntryAssembly()
        ' アセンブリ名を取得する 
        Dim asmName As Reflection.AssemblyName = entryAsm.GetName()

        CompanyName = System.Windows.Forms.Application.CompanyName
        ProductName = System.Windows.Forms.Application.ProductName
        ' バージョンを取得する 
        Dim ver As System.Version = asmName.Version
        VerInfo = ver.Major.ToString() + "." + ver.Minor.ToString()
        FullVerInfo = VerInfo + "." + ver.Build.ToString() + "." + ver.Revision.ToString()

        ' 著作権を取得する 
        Dim Attributes() As Object = entryAsm.GetCustomAttributes(GetType(Reflection.AssemblyCopyrightAttribute), False)
        If (Not Attributes Is Nothing) AndAlso (Attributes.Length) > 0 Then
            ' アセンブリに設定された著作権を取得する 
            Copyright = (CType(Attributes(0),  _
                System.Reflection.AssemblyCopyrightAttribute).Copyright)
        End If
    End Sub

    ''' <summary>
    ''' An inch is 25.4 mm, so a 270 mm sheet at 96 dpi comes to 270 * 96 / 25.4, which is about
    ''' 1020.5 pixels.
    ''' </summary>
    Public Function MilliMaterToPixcel(ByVal value As Double, ByVal dpi As Double) As Double
        MilliMaterToPixcel = value * dpi / 25.4
    End Function

End Module
