' Holds the application's shared lookup tables and helpers: region-to-company dictionaries keyed
' by display name, chart label and font setup, screen- and DPI-based font scaling, a
' moving-average signal generator with routines that place markers on a chart, and small file,
' time and list conversions. Font scaling runs top-down: a form is scaled first, then
' ScaleAllFonts walks its controls, resizing each control before its children so ResizeFont can
' skip children whose font is inherited from the already scaled parent. GenerateSignals returns
' one signal fewer than its shortest input, starting at input index one, while AddSignalsToChart
' reads integer codes matching TradeSignal's values, so callers convert and align between the two.
' Public members here are module-level state reachable from any form without qualification.
Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Windows.Forms
Imports System.Windows.Forms.DataVisualization.Charting

''' <summary>
''' Module members are initialised once, when the module is first used; a duplicate key in any
''' dictionary initialiser below would throw during that initialisation.
''' </summary>
Module Common_Procedures

    ' Company name to ticker symbol lookups
    Public Allcompanies As New Dictionary(Of String, String) From {
    {"Apple", "AAPL.us"},
    {"Microsoft", "MSFT.us"},
    {"Amazon", "AMZN.us"},
    {"Alphabet (Google)", "GOOGL.us"},
    {"Meta (Facebook)", "META.us"},
    {"Tesla", "TSLA.us"},
    {"NVIDIA", "NVDA.us"},
    {"Tesco", "TSCO"},
    {"Auckland Airport", "AIA.nz"},
    {"Air New Zealand", "AIR.nz"},
    {"BHP Group", "BHP.ax"},
    {"Rio Tinto", "RIO.ax"},
    {"Telstra", "TLS.ax"},
    {"Wesfarmers", "WES.ax"},
    {"CSL", "CSL.ax"},
    {"Woodside Energy", "WDS.ax"}
}

    ''' <summary>
    ''' Maps display names to symbols ending in the ".us" suffix that Markets pairs with this table;
    ''' Markets holds a reference to this same dictionary object, so changes made through either are
    ''' seen by both.
    ''' </summary>
    Public USCompanies As New Dictionary(Of String, String) From {
    {"Apple", "AAPL.us"},
    {"Microsoft", "MSFT.us"},
    {"Amazon", "AMZN.us"},
    {"Alphabet (Google)", "GOOGL.us"},
    {"Meta (Facebook)", "META.us"},
    {"Tesla", "TSLA.us"},
    {"NVIDIA", "NVDA.us"},
    {"Berkshire Hathaway", "BRK-B.us"},
    {"Johnson & Johnson", "JNJ.us"},
    {"JPMorgan Chase", "JPM.us"}
}
    ''' <summary>
    ''' Same shape as USCompanies; each symbol ends with the suffix Markets pairs with the UK entry.
    ''' </summary>
    Public UKcompanies As New Dictionary(Of String, String) From {
    {"BP", "BP.uk"},
    {"Lloyds", "LLOY.uk"},
    {"Tesco", "TSCO.uk"},
    {"Vodafone", "VOD.uk"},
    {"Unilever", "ULVR.uk"}
}
    Public NZcompanies As New Dictionary(Of String, String) From {
    {"Auckland Airport", "AIA.nz"},
    {"Air New Zealand", "AIR.nz"},
    {"Meridian Energy", "MEL.nz"}
}
    ''' <summary>
    ''' Referenced by the AUS entry of Markets, whose suffix ".ax" every symbol here carries.
    ''' </summary>
    Public AUScompanies As New Dictionary(Of String, String) From {
    {"Commonwealth Bank", "CBA.ax"},
    {"BHP Group", "BHP.ax"},
    {"Rio Tinto", "RIO.ax"},
    {"ANZ Bank", "ANZ.ax"},
    {"National Australia Bank", "NAB.ax"},
    {"Telstra", "TLS.ax"},
    {"Wesfarmers", "WES.ax"},
    {"CSL", "CSL.ax"},
    {"Macquarie Group", "MQG.ax"},
    {"Woodside Energy", "WDS.ax"},
    {"Fortescue Metals", "FMG.ax"},
    {"Transurban", "TCL.ax"},
    {"Origin Energy", "ORG.ax"},
    {"Santos", "STO.ax"},
    {"QBE Insurance", "QBE.ax"}
}
    ''' <summary>
    ''' These tables are private to the module and start empty; other code reaches them only through
    ''' their Markets entries, which hold references to these same dictionary objects.
    ''' </summary>
    Dim CANCompanies As New Dictionary(Of String, String)
    Dim GERCompanies As New Dictionary(Of String, String)
    Dim FRACompanies As New Dictionary(Of String, String)
    Dim ITACompanies As New Dictionary(Of String, String)
    Dim ESPCompanies As New Dictionary(Of String, String)
    Dim NEDCompanies As New Dictionary(Of String, String)
    Dim BELCompanies As New Dictionary(Of String, String)
    Dim SWECompanies As New Dictionary(Of String, String)
    Dim NORCompanies As New Dictionary(Of String, String)
    Dim DENCompanies As New Dictionary(Of String, String)
    Dim FINCompanies As New Dictionary(Of String, String)
    Dim SUICompanies As New Dictionary(Of String, String)
    Dim AUTCompanies As New Dictionary(Of String, String)
    Dim POLCompanies As New Dictionary(Of String, String)
    Dim PORCompanies As New Dictionary(Of String, String)
    Dim GRCCompanies As New Dictionary(Of String, String)
    Dim CZECompanies As New Dictionary(Of String, String)
    Dim HUNCompanies As New Dictionary(Of String, String)
    Dim TURCompanies As New Dictionary(Of String, String)
    Dim JPNCompanies As New Dictionary(Of String, String)
    Dim CHNCompanies As New Dictionary(Of String, String)
    Dim HKGCompanies As New Dictionary(Of String, String)
    Dim SGPCompanies As New Dictionary(Of String, String)
    Dim INDCompanies As New Dictionary(Of String, String)
    Dim KORCompanies As New Dictionary(Of String, String)
    Dim TAICompanies As New Dictionary(Of String, String)
    Dim THACompanies As New Dictionary(Of String, String)
    Dim MALCompanies As New Dictionary(Of String, String)
    Dim IDNCompanies As New Dictionary(Of String, String)
    Dim PHICompanies As New Dictionary(Of String, String)
    Dim VIECompanies As New Dictionary(Of String, String)
    Dim BRACompanies As New Dictionary(Of String, String)
    Dim MEXCompanies As New Dictionary(Of String, String)
    Dim ARGCompanies As New Dictionary(Of String, String)
    Dim CHLCompanies As New Dictionary(Of String, String)
    Dim COLCompanies As New Dictionary(Of String, String)
    Dim PERCompanies As New Dictionary(Of String, String)
    Dim SACompanies As New Dictionary(Of String, String)
    Dim EGYCompanies As New Dictionary(Of String, String)
    Dim ISRCompanies As New Dictionary(Of String, String)
    Dim UAECompanies As New Dictionary(Of String, String)
    Dim SAUCompanies As New Dictionary(Of String, String)

    ''' <summary>
    ''' Region code to a pair of that region's name-to-symbol table and its symbol suffix, e.g.
    ''' Markets("AUS") gives AUScompanies and ".ax". Item1 is the live dictionary, so adding a
    ''' company through it also fills the private table; regions whose tables are empty still appear
    ''' as keys.
    ''' </summary>
    Public Markets As New Dictionary(Of String, (Dictionary(Of String, String), String)) From {
    {"US", (USCompanies, ".us")},
    {"AUS", (AUScompanies, ".ax")},
    {"UK", (UKcompanies, ".uk")},
    {"CAN", (CANCompanies, ".ca")},
    {"GER", (GERCompanies, ".de")},
    {"FRA", (FRACompanies, ".fr")},
    {"ITA", (ITACompanies, ".it")},
    {"ESP", (ESPCompanies, ".es")},
    {"NED", (NEDCompanies, ".nl")},
    {"BEL", (BELCompanies, ".be")},
    {"SWE", (SWECompanies, ".se")},
    {"NOR", (NORCompanies, ".no")},
    {"DEN", (DENCompanies, ".dk")},
    {"FIN", (FINCompanies, ".fi")},
    {"SUI", (SUICompanies, ".ch")},
    {"AUT", (AUTCompanies, ".at")},
    {"POL", (POLCompanies, ".pl")},
    {"POR", (PORCompanies, ".pt")},
    {"GRC", (GRCCompanies, ".gr")},
    {"CZE", (CZECompanies, ".cz")},
    {"HUN", (HUNCompanies, ".hu")},
    {"TUR", (TURCompanies, ".tr")},
    {"JPN", (JPNCompanies, ".jp")},
    {"CHN", (CHNCompanies, ".cn")},
    {"HKG", (HKGCompanies, ".hk")},
    {"SGP", (SGPCompanies, ".sg")},
    {"IND", (INDCompanies, ".in")},
    {"KOR", (KORCompanies, ".kr")},
    {"TAI", (TAICompanies, ".tw")},
    {"THA", (THACompanies, ".th")},
    {"MAL", (MALCompanies, ".my")},
    {"IDN", (IDNCompanies, ".id")},
    {"PHI", (PHICompanies, ".ph")},
    {"VIE", (VIECompanies, ".vn")},
    {"NZ", (NZcompanies, ".nz")},
    {"BRA", (BRACompanies, ".br")},
    {"MEX", (MEXCompanies, ".mx")},
    {"ARG", (ARGCompanies, ".ar")},
    {"CHL", (CHLCompanies, ".cl")},
    {"COL", (COLCompanies, ".co")},
    {"PER", (PERCompanies, ".pe")},
    {"SA", (SACompanies, ".za")},
    {"EGY", (EGYCompanies, ".eg")},
    {"ISR", (ISRCompanies, ".il")},
    {"UAE", (UAECompanies, ".ae")},
    {"SAU", (SAUCompanies, ".sa")}
}

    ''' <summary>
    ''' Created with the module and private to it; nothing in this module places it on a form or
    ''' fills it.
    ''' </summary>
    Dim Cmb_Companies As New ComboBox

    ''' <summary>
    ''' Region names mapped to time zone identifiers; IsMarketClosed does its own lookup for "USA"
    ''' and "Australia" rather than reading this table.
    ''' </summary>
    Public MarketTimeZones As New Dictionary(Of String, String) From {
    {"USA", "Eastern Standard Time"},
    {"Australia", "AUS Eastern Standard Time"},
    {"UK", "GMT Standard Time"},
    {"NZ", "NZST"}
}

    ''' <summary>
    ''' User guide text built with vbCrLf breaks and vbTab indents so it keeps its layout when
    ''' displayed.
    ''' </summary>
    Public Txt_Panel4Text As String = "When first run the trading engine is blank; It must be populated with your Portfolio details." & vbCrLf & vbCrLf &
        "First, Add Cash to the Bank, so you can buy shares." & vbCrLf &
        "    • " & vbTab & "Left click on the Bank Balance label: A text box opens for you to input an amount. " & vbCrLf &
        "        This is virtual cash, so splash out: Enter 100000." & vbCrLf & vbCrLf &
        "Next, Add shares to your portfolio." & vbCrLf &
        "    • " & vbTab & "left Click on the Share Portfolio button, and select the region, and Company." & vbCrLf &
        "        Confirm your selection, and the company is added to the Portfolio." & vbCrLf &
        "        o  You can only enter one company at a time. Repeat the action to add more companies." & vbCrLf & vbCrLf &
        "Then, Buy some shares:" & vbCrLf &
        "    • " & vbTab & "Left Click on the Buy or Sell Shares button and select Buy." & vbCrLf &
        "        o   A list of your Share Portfolio drops down: Select a company and enter the number of shares to buy." & vbCrLf &
        "           Confirm your choice, and the shares are added to your portfolio. The Bank Balance is adjusted accordingly." & vbCrLf & vbCrLf &
        "This completes the setup. You can buy or sell shares at any time." & vbCrLf & vbCrLf &
        "Left click on any company in the Portfolio panel, and an analysis panel displays. " & vbCrLf &
        "showing details of the previous 30-day trading results." & vbCrLf & vbCrLf &
        "Use this to make your decision as to Buy, Sell, or Hold." & vbCrLf & vbCrLf &
        "A suggestion is offered, but don’t take this as gospel; Make your own decisions." & vbCrLf & vbCrLf &
        "To remove a company from your portfolio, Right click it on the Portfolio panel and confirm deletion. " & vbCrLf &
        "You cannot delete a company if you still hold shares in it." & vbCrLf & vbCrLf &
        "Disclaimer: Trading Engine is a tool to help you make your own decisions. It might not be infallible." & vbCrLf & vbCrLf &
        "By using Trading Engine, you specifically absolve the author of liability for any harm or losses incurred from using this tool." & vbCrLf

    ''' <summary>
    ''' Sets a fixed 12-point bold label font on both axes of every chart area; unlike
    ''' ScaleChartFonts it ignores screen DPI, so calling it after ScaleChartFonts replaces the
    ''' scaled axis label sizes.
    ''' </summary>
    Public Sub SetChartFonts(MyChart As Chart)
        ' Make sure the fonts on the chart are properly set
        Dim chartarea As ChartArea
        For Each chartarea In MyChart.ChartAreas
            chartarea.AxisX.LabelStyle.Font = New Font("Segoe UI", 12, FontStyle.Bold)
            chartarea.AxisY.LabelStyle.Font = New Font("Segoe UI", 12, FontStyle.Bold)
        Next chartarea

    End Sub
    ''' <summary>
    ''' Chart is taken as Object and its collections are reached by late binding, so any object
    ''' exposing ChartAreas, Series and Legends of the chart types works, and a wrong type fails
    ''' only at run time.
    ''' </summary>
    Public Sub ScaleChartFonts(Chart As Object)

        ' 96 DPI is the baseline for a scale of 1; on a 144 DPI display the scale is 1.5, so every
        ' 12-point font below becomes 18 points.
        Dim scale = TradingEngine.DeviceDpi / 96.0F

        For Each area As ChartArea In Chart.ChartAreas
            area.AxisX.LabelStyle.Font = New Font("Segoe UI", 12 * scale)
            area.AxisY.LabelStyle.Font = New Font("Segoe UI", 12 * scale)

            area.AxisX.TitleFont = New Font("Segoe UI", 12 * scale, FontStyle.Bold)
            area.AxisY.TitleFont = New Font("Segoe UI", 12 * scale, FontStyle.Bold)
        Next

        ' Series.Font is the font for the data point labels of that series.
        For Each s As Series In Chart.Series
            s.Font = New Font("Segoe UI", 12 * scale)
        Next

        For Each l As Legend In Chart.Legends
            l.Font = New Font("Segoe UI", 12 * scale)
        Next

        ' A negative explicit X minimum is raised to 0 so the axis does not start before index 0;
        ' an automatic (NaN) minimum fails the comparison and is left as it is.
        For Each area As ChartArea In Chart.ChartAreas
            If area.AxisX.Minimum < 0 Then
                area.AxisX.Minimum = 0
            End If
        Next


    End Sub
    ''' <summary>
    ''' Keeps only the last targetLength items by dropping the oldest from the front; e.g. 35 items
    ''' trimmed to 30 removes indices 0 to 4. A list already at or under the target is left alone.
    ''' </summary>
    Public Sub TrimList(Of T)(lst As List(Of T), targetLength As Integer)
        If lst.Count > targetLength Then
            lst.RemoveRange(0, lst.Count - targetLength)
        End If
    End Sub

    ''' <summary>
    ''' Returns explanatory text for an exact indicator code; any other code, including a
    ''' differently spelled one, gets the default message.
    ''' </summary>
    Public Function GetHelpText(ByVal indicator As String) As String
        Select Case indicator
            Case "RSI"
                Return "RSI measures overbought and oversold conditions." & vbCrLf & vbCrLf &
                       "Above 70 → Overbought" & vbCrLf &
                       "Below 30 → Oversold"

            Case "MACD"
                Return "MACD shows trend and momentum." & vbCrLf & vbCrLf &
                       "Cross above signal → Buy" & vbCrLf &
                       "Cross below signal → Sell"

            Case "ADX"
                Return "ADX measures trend strength." & vbCrLf & vbCrLf &
                       "Above 25 → Strong trend"

            Case Else
                Return "No help available."
        End Select
    End Function

    ''' <summary>
    ''' Fits a form designed for a 1600 by 1040 screen to the primary screen, using the smaller of
    ''' the two ratios so the form keeps its proportions and fits both ways. On a 1920 by 1080
    ''' screen scaleX is 1.2 and scaleY about 1.038, so both directions scale by about 1.038.
    ''' </summary>
    Public Sub AutoScaleFormToScreen(frm As Form)
        Dim designWidth As Single = 1600
        Dim designHeight As Single = 1040

        Dim screenWidth As Single = Screen.PrimaryScreen.Bounds.Width
        Dim screenHeight As Single = Screen.PrimaryScreen.Bounds.Height

        Dim scaleX As Single = screenWidth / designWidth
        Dim scaleY As Single = screenHeight / designHeight

        Dim finalScale = Math.Min(scaleX, scaleY)

        ' Control.Scale resizes and moves the form and its children but leaves font sizes
        ' unchanged, which is why fonts are scaled separately afterwards.
        frm.Scale(New SizeF(finalScale, finalScale))

        ' ⭐ Fix fonts
        ScaleAllFonts(frm, finalScale)
    End Sub


    ''' <summary>
    ''' Multiplies the font of the control and each descendant by scale with no rounding and no
    ''' check for inherited fonts; ScaleAllFonts is the variant that makes that check.
    ''' </summary>
    Private Sub ScaleControlFonts(parent As Control, scale As Single)
        parent.Font = New Font(parent.Font.FontFamily, parent.Font.Size * scale, parent.Font.Style)
        For Each ctl As Control In parent.Controls
            ScaleControlFonts(ctl, scale)
        Next
    End Sub
    ''' <summary>
    ''' Same as AutoScaleFormToScreen but with a caller-supplied factor, e.g. 1.25 enlarges the
    ''' form's bounds and each scaled font by a quarter.
    ''' </summary>
    Public Sub AutoScale_FormToScreen(frm As Form, scale As Single)
        frm.Scale(New SizeF(scale, scale))

        ScaleAllFonts(frm, scale)
    End Sub
    ''' <summary>
    ''' Walks the control tree parent-first; resizing the parent before visiting children is what
    ''' lets ResizeFont recognise children that inherit the parent's font, because those then report
    ''' the new font and are skipped instead of being enlarged twice.
    ''' </summary>
    Private Sub ScaleAllFonts(parent As Control, scale As Single)
        ' Resize the control itself; strips and grids are resized once in their branches below
        If Not (TypeOf parent Is ToolStrip OrElse TypeOf parent Is DataGridView) Then ResizeFont(parent, scale)

        ' Special handling for ToolStrips and their items
        If TypeOf parent Is MenuStrip Then
            ' Strips are excluded from the call above and scaled here together with their items,
            ' which are components rather than child controls and so are not reached by the
            ' recursion below.
            ScaleToolStripItems(CType(parent, ToolStrip), scale)

        ElseIf TypeOf parent Is ToolStrip Then
            ScaleToolStripItems(CType(parent, ToolStrip), scale)

        ElseIf TypeOf parent Is StatusStrip Then
            ScaleToolStripItems(CType(parent, ToolStrip), scale)
        ElseIf TypeOf parent Is DataGridView Then
            ' The grid's own font is scaled once here, and the header styles then get new fonts of
            ' the same family, size and style, so headers match the cell text size.
            Dim dgv As DataGridView = CType(parent, DataGridView)
            ResizeFont(dgv, scale)

            ' Row + column headers take the grid's scaled font
            dgv.ColumnHeadersDefaultCellStyle.Font = New Font(dgv.Font.FontFamily, dgv.Font.Size, dgv.Font.Style)
            dgv.RowHeadersDefaultCellStyle.Font = New Font(dgv.Font.FontFamily, dgv.Font.Size, dgv.Font.Style)
        End If

        ' Recurse into child controls
        For Each ctl As Control In parent.Controls
            ' Each child applies the same inherited-font check against this control's already
            ' updated font.
            ScaleAllFonts(ctl, scale)
        Next
    End Sub
    ''' <summary>
    ''' ResizeFont skips the strip when its font equals its parent's, in which case it already
    ''' carries the parent's scaled font.
    ''' </summary>
    Private Sub ScaleToolStripItems(ts As ToolStrip, scale As Single)
        ' Scale the ToolStrip itself
        ResizeFont(ts, scale)

        ' Scale all ToolStripItems
        For Each item As ToolStripItem In ts.Items
            ' Items at this level are compared with the strip's font, which was just updated, so
            ' items that inherit it are left as they are.
            ResizeToolStripItem(item, scale)
        Next
    End Sub
    ''' <summary>
    ''' Recurses through dropdown menus; each item is compared with the font of the item owning its
    ''' dropdown, or of the strip for top-level items, and only an item whose font differs gets its
    ''' own scaled font. Unlike ResizeFont the new size is not rounded.
    ''' </summary>
    Private Sub ResizeToolStripItem(item As ToolStripItem, scale As Single)
        ' Scale the item’s font, unless it is the strip's or menu's font, which is already scaled
        Dim inheritedFont As Font = If(item.OwnerItem IsNot Nothing, item.OwnerItem.Font, item.Owner.Font)
        If Not item.Font.Equals(inheritedFont) Then item.Font = New Font(item.Font.FontFamily, item.Font.Size * scale, item.Font.Style)

        ' If it’s a dropdown, scale its children too
        If TypeOf item Is ToolStripDropDownItem Then
            ' Children are visited after this item's font is set, so a child that shares this
            ' item's font still compares equal and keeps it.
            Dim dd As ToolStripDropDownItem = CType(item, ToolStripDropDownItem)
            For Each childItem As ToolStripItem In dd.DropDownItems
                ResizeToolStripItem(childItem, scale)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Skips a control whose font equals its parent's, since it inherits the font and already shows
    ''' the parent's new size; a control with no parent, such as the form, is always scaled.
    ''' </summary>
    Private Sub ResizeFont(ctrl As Control, scale As Single)
        ' A font inherited from the parent is already scaled with it.
        If ctrl.Parent IsNot Nothing AndAlso ctrl.Font.Equals(ctrl.Parent.Font) Then Exit Sub
        ' Rounded to one decimal place; for example 9 points at a scale of about 1.0385 gives
        ' 9.346, stored as 9.3.
        Dim newSize As Single = CSng(Math.Round(ctrl.Font.Size * scale, 1))
        ctrl.Font = New Font(ctrl.Font.FontFamily, newSize, ctrl.Font.Style)
    End Sub

    ''' <summary>
    ''' Expects a path that ends in a file name; everything from the last backslash is dropped
    ''' before the folder is created. Example: "C:\Data\prices.csv" checks "C:\Data", and so does
    ''' "C:\Data\". An empty string or a bare file name does nothing.
    ''' </summary>
    Public Sub CheckFolderExists(FolderName As String)
        ' A For loop stepping down to 1 that runs to completion leaves its counter at 0, so n is 0
        ' only when no backslash was found; after Exit For it holds the backslash position. For
        ' "prices.csv" n ends at 0 and nothing is created.
        Dim n As Integer
        If FolderName = "" Then Exit Sub
        For n = Len(FolderName) To 1 Step -1
            If Mid(FolderName, n, 1) = "\" Then
                FolderName = Mid(FolderName, 1, n - 1)
                Exit For
            End If
        Next
        ' Directory.Exists is checked first, so an existing folder is left as it is.
        If n > 0 AndAlso Not Directory.Exists(FolderName) Then MkDir(FolderName)

    End Sub
    ''' <summary>
    ''' Counts series whose ChartArea property names the area exactly; the area itself need not
    ''' exist, and an unused name gives 0.
    ''' </summary>
    Public Function CountSeriesInArea(chart As Chart, areaName As String) As Integer
        Dim count As Integer = 0
        For Each s As Series In chart.Series
            If s.ChartArea = areaName Then
                count += 1
            End If
        Next

        Return count
    End Function
    ''' <summary>
    ''' Sets each chart area's Y-axis number format from the names of the series plotted in it, then
    ''' applies common grid and tick styling to every area. Any exception is caught and shown in a
    ''' message box instead of reaching the caller.
    ''' </summary>
    Public Sub Set_lable_Format(MyChart As Chart)
        Dim SerieName, areaname As String
        Dim Series As Series
        Dim ChartArea As ChartArea
        Dim Area As ChartArea
        Try
            For Each Series In MyChart.Series
                SerieName = Series.Name
                areaname = Series.ChartArea
                ' Indexing ChartAreas by name throws if a series names a missing area; that lands
                ' in the Catch below and ends the remaining setup.
                ChartArea = MyChart.ChartAreas(areaname)
                ' Select Case True takes the first Case whose case-sensitive Contains test passes,
                ' so order matters: "MomentumSignals" is tested before "Signals", and a name
                ' holding two keys such as "SMA_RSI" gets the SMA format "N2" rather than "N0".
                ' When several series share an area, the last series processed decides that area's
                ' format.
                Select Case True
                    Case SerieName.Contains("SMA")
                        ChartArea.AxisY.LabelStyle.Format = "N2"
                        ChartArea.AxisX.TitleFont = New Font("Arial", 12, FontStyle.Bold)
                        ChartArea.AxisY.TitleFont = New Font("Arial", 12, FontStyle.Bold)
                    Case SerieName.Contains("MACD")
                        ChartArea.AxisY.LabelStyle.Format = "N3"
                        ChartArea.AxisX.TitleFont = New Font("Arial", 12, FontStyle.Bold)
                        ChartArea.AxisY.TitleFont = New Font("Arial", 12, FontStyle.Bold)
                    Case SerieName.Contains("PSAR")
                        ChartArea.AxisY.LabelStyle.Format = "N2"
                        ChartArea.AxisX.TitleFont = New Font("Arial", 12, FontStyle.Bold)
                        ChartArea.AxisY.TitleFont = New Font("Arial", 12, FontStyle.Bold)
                    Case SerieName.Contains("Vol")
                        ChartArea.AxisY.LabelStyle.Format = "N0"
                        ChartArea.AxisX.TitleFont = New Font("Arial", 12, FontStyle.Bold)
                        ChartArea.AxisY.TitleFont = New Font("Arial", 12, FontStyle.Bold)
                    Case SerieName.Contains("Bollinger")
                        ChartArea.AxisY.LabelStyle.Format = "N2"
                        ChartArea.AxisX.TitleFont = New Font("Arial", 12, FontStyle.Bold)
                        ChartArea.AxisY.TitleFont = New Font("Arial", 12, FontStyle.Bold)
                    Case SerieName.Contains("OBV")
                        ChartArea.AxisY.LabelStyle.Format = "N0"
                        ChartArea.AxisX.TitleFont = New Font("Arial", 12, FontStyle.Bold)
                        ChartArea.AxisY.TitleFont = New Font("Arial", 12, FontStyle.Bold)
                    Case SerieName.Contains("ATR")
                        ChartArea.AxisY.LabelStyle.Format = "N2"
                        ChartArea.AxisX.TitleFont = New Font("Arial", 12, FontStyle.Bold)
                        ChartArea.AxisY.TitleFont = New Font("Arial", 12, FontStyle.Bold)
                    Case SerieName.Contains("PP")
                        ChartArea.AxisY.LabelStyle.Format = "N2"
                        ChartArea.AxisX.TitleFont = New Font("Arial", 12, FontStyle.Bold)
                        ChartArea.AxisY.TitleFont = New Font("Arial", 12, FontStyle.Bold)
                    Case SerieName.Contains("ROC")
                        ChartArea.AxisY.LabelStyle.Format = "N2"
                        ChartArea.AxisX.TitleFont = New Font("Arial", 12, FontStyle.Bold)
                        ChartArea.AxisY.TitleFont = New Font("Arial", 12, FontStyle.Bold)
                    Case SerieName.Contains("SO")
                        ChartArea.AxisY.LabelStyle.Format = "N0"
                        ChartArea.AxisX.TitleFont = New Font("Arial", 12, FontStyle.Bold)
                        ChartArea.AxisY.TitleFont = New Font("Arial", 12, FontStyle.Bold)
                    Case SerieName.Contains("ADX")
                        ChartArea.AxisY.LabelStyle.Format = "N0"
                        ChartArea.AxisX.TitleFont = New Font("Arial", 12, FontStyle.Bold)
                        ChartArea.AxisY.TitleFont = New Font("Arial", 12, FontStyle.Bold)
                    Case SerieName.Contains("EMA")
                        ChartArea.AxisY.LabelStyle.Format = "N2"
                        ChartArea.AxisX.TitleFont = New Font("Arial", 12, FontStyle.Bold)
                        ChartArea.AxisY.TitleFont = New Font("Arial", 12, FontStyle.Bold)
                    Case SerieName.Contains("RSI")
                        ChartArea.AxisY.LabelStyle.Format = "N0"
                        ChartArea.AxisX.TitleFont = New Font("Arial", 12, FontStyle.Bold)
                        ChartArea.AxisY.TitleFont = New Font("Arial", 12, FontStyle.Bold)
                    Case SerieName.Contains("Williams")
                        ChartArea.AxisY.LabelStyle.Format = "N0"
                        ChartArea.AxisX.TitleFont = New Font("Arial", 12, FontStyle.Bold)
                        ChartArea.AxisY.TitleFont = New Font("Arial", 12, FontStyle.Bold)
                    Case SerieName.Contains("CCI")
                        ChartArea.AxisY.LabelStyle.Format = "0.%,K"
                        ChartArea.AxisX.TitleFont = New Font("Arial", 12, FontStyle.Bold)
                        ChartArea.AxisY.TitleFont = New Font("Arial", 12, FontStyle.Bold)
                    Case SerieName.Contains("MAS")
                        ChartArea.AxisY.LabelStyle.Format = "N3"
                        ChartArea.AxisX.TitleFont = New Font("Arial", 12, FontStyle.Bold)
                        ChartArea.AxisY.TitleFont = New Font("Arial", 12, FontStyle.Bold)
                    Case SerieName.Contains("MomentumSignals")
                        ChartArea.AxisY.LabelStyle.Format = "N3"
                        ChartArea.AxisX.TitleFont = New Font("Arial", 12, FontStyle.Bold)
                        ChartArea.AxisY.TitleFont = New Font("Arial", 12, FontStyle.Bold)
                    Case SerieName.Contains("Signals")
                        ChartArea.AxisY.LabelStyle.Format = "N3"
                        ChartArea.AxisX.TitleFont = New Font("Arial", 12, FontStyle.Bold)
                        ChartArea.AxisY.TitleFont = New Font("Arial", 12, FontStyle.Bold)
                    ' Names matching none of the keys get a grouped whole-number format, e.g.
                    ' 1234567 shows as 1,234,567.
                    Case Else
                        ChartArea.AxisY.LabelStyle.Format = "#,##0"
                        ChartArea.AxisX.TitleFont = New Font("Arial", 12, FontStyle.Bold)
                        ChartArea.AxisY.TitleFont = New Font("Arial", 12, FontStyle.Bold)
                End Select
            Next Series

            ' Setup the axes for each chart area
            For Each Area In MyChart.ChartAreas
                Area.AxisX.MajorGrid.Enabled = True
                Area.AxisX.MajorGrid.LineColor = Color.LightGray
                Area.AxisX.MajorGrid.LineDashStyle = ChartDashStyle.Dot
                Area.AxisX.LabelStyle.Enabled = True
                Area.AxisX.MajorTickMark.Enabled = True

                Area.AxisY.MajorGrid.Enabled = True
                Area.AxisY.MajorGrid.LineColor = Color.LightGray
                Area.AxisY.MajorGrid.LineDashStyle = ChartDashStyle.Dot
                Area.AxisY.LabelStyle.Enabled = True
                Area.AxisY.MajorTickMark.Enabled = True
                Area.AxisY.TitleFont = New Font("Arial", 12, FontStyle.Bold)
                Area.AxisX.TitleFont = New Font("Arial", 12, FontStyle.Bold)
                ' These two blocks sit inside the per-area loop and run once per area, each time
                ' setting the same values; NaN size, position, minimum and maximum clear any zoom
                ' and fixed range on the named area's X axis so it rescales from its data. An
                ' absent area name skips its block.
                If MyChart.ChartAreas.IndexOf("RbArea1") >= 0 Then
                    Dim r1axisX As Axis = MyChart.ChartAreas("RbArea1").AxisX
                    r1axisX.ScaleView.Size = Double.NaN
                    r1axisX.ScaleView.Position = Double.NaN
                    r1axisX.Minimum = Double.NaN
                    r1axisX.Maximum = Double.NaN
                    r1axisX.IntervalAutoMode = IntervalAutoMode.VariableCount
                End If
                If MyChart.ChartAreas.IndexOf("RbArea2") >= 0 Then
                    Dim r1axisX As Axis = MyChart.ChartAreas("RbArea2").AxisX
                    r1axisX.ScaleView.Size = Double.NaN
                    r1axisX.ScaleView.Position = Double.NaN
                    r1axisX.Minimum = Double.NaN
                    r1axisX.Maximum = Double.NaN
                    r1axisX.IntervalAutoMode = IntervalAutoMode.VariableCount
                End If
            Next Area

        Catch ex As Exception
            MsgBox(ex.Message, vbOKOnly, "Error setting up Chart area ")

        End Try
    End Sub
    Public Sub AutoLayoutChartAreas(ChartName As Chart)
    End Sub
    ''' <summary>
    ''' Removes areas from the start of the collection, in their existing order, until only four
    ''' remain; it does not look at whether an area holds series, and a chart with four or fewer
    ''' areas is left untouched. Areas are copied to a list first because the chart's collection
    ''' cannot change while it is being enumerated.
    ''' </summary>
    Public Sub RemoveEmptyChartAreas(ByVal chart As Chart)
        ' Create a list to hold the chart areas to remove
        Dim areasToRemove As New List(Of ChartArea)

        ' Collect all chart areas
        For Each area As ChartArea In chart.ChartAreas
            areasToRemove.Add(area)
        Next

        For i As Integer = 0 To areasToRemove.Count - 1
            ' Checked before each removal, so six areas lose the first two and keep the last four.
            If chart.ChartAreas.Count <= 4 Then Exit For
            chart.ChartAreas.Remove(areasToRemove(i))
        Next
    End Sub

    ''' <summary>
    ''' Setting Minimum and Maximum to NaN returns them to automatic, so the axis range follows the
    ''' data again.
    ''' </summary>
    Public Sub ResetXAxis(ByVal area As ChartArea)
        Dim axis As Axis = area.AxisX
        axis.IsMarginVisible = False
        axis.Minimum = Double.NaN ' Reset the minimum value of the x-axis
        axis.Maximum = Double.NaN ' Reset the maximum value of the x-axis
        axis.IsMarginVisible = True ' Set MarginVisible to True to allow the axis to adjust itself
        axis.IntervalAutoMode = IntervalAutoMode.VariableCount
    End Sub

    ''' <summary>
    ''' Reuses the named series if it exists, so repeated calls accumulate points; a new series is a
    ''' point chart with no marker, leaving only the label text visible.
    ''' </summary>
    Public Sub AddArrow(chart As Chart, seriesName As String, chartArea As String, x As Integer, y As Single, symbol As String, colour As Color)
        ' Adds an arrow marker with the buy or sell signal
        Dim ArrowSeries As Series
        If chart.Series.IndexOf(seriesName) >= 0 Then
            ArrowSeries = chart.Series(seriesName)
        Else
            ArrowSeries = chart.Series.Add(seriesName)
            ArrowSeries.ChartType = SeriesChartType.Point
            ArrowSeries.MarkerStyle = MarkerStyle.None
        End If

        ' Assigned on every call, so all points already in the series move to the area named by
        ' the latest call.
        ArrowSeries.ChartArea = chartArea
        ArrowSeries.YAxisType = AxisType.Primary

        ' Add invisible point just to host label
        Dim i As Integer = ArrowSeries.Points.AddXY(x, y)
        ' AddXY returns the index of the new point, which is used to style that point alone.
        Dim p As DataPoint = ArrowSeries.Points(i)

        p.Label = symbol
        p.LabelForeColor = colour
        p.Font = New Font("Segoe UI Symbol", 11, FontStyle.Bold)
    End Sub

    ''' <summary>
    ''' Same reuse rules as AddArrow; the series uses size-8 circle markers and each point keeps its
    ''' own colour, so buy and sell dots can share one series.
    ''' </summary>
    Public Sub AddDot(chart As Chart, seriesName As String, chartArea As String, x As Integer, y As Single, colour As Color)
        ' Adds a dot marker to the price to indicate buy or sell
        Dim singleSeries As DataVisualization.Charting.Series
        If chart.Series.IndexOf(seriesName) >= 0 Then
            singleSeries = chart.Series(seriesName)
        Else
            singleSeries = chart.Series.Add(seriesName)
            singleSeries.ChartType = SeriesChartType.Point
            singleSeries.MarkerStyle = MarkerStyle.Circle
            singleSeries.MarkerSize = 8
        End If

        singleSeries.ChartArea = chartArea
        Dim i As Integer = singleSeries.Points.AddXY(x, y)
        singleSeries.Points(i).Color = colour
    End Sub

    ''' <summary>
    ''' Average change per step over the last period values; with period 3 and data 10, 11, 13, 16
    ''' the entry at index 3 is (16 - 10) / 3 = 2. The first period entries are 0, so the result has
    ''' the same length as data and stays index-aligned with it. A period of 0 gives 0/0, which for
    ''' Single is NaN rather than an exception.
    ''' </summary>
    Public Function CalculateSlope(data As List(Of Single), period As Integer) As List(Of Single)
        Dim slopes As New List(Of Single)

        For i As Integer = 0 To data.Count - 1
            If i < period Then
                slopes.Add(0) ' Not enough data to compute slope
            Else
                Dim slope As Single = (data(i) - data(i - period)) / period
                slopes.Add(slope)
            End If
        Next

        Return slopes
    End Function


    ''' <summary>
    ''' The numeric values matter: AddSignalsToChart receives signals as plain integers and compares
    ''' them with these members, so Buy must stay 1 and Sell -1. The exit codes use ±2 and are not
    ''' drawn there.
    ''' </summary>
    Public Enum TradeSignal
        None = 0
        Buy = 1
        Sell = -1
        ExitBuy = 2
        ExitSell = -2
    End Enum

    ''' <summary>
    ''' Members after None are numbered 1 to 4 in declaration order; GetTrendState returns only the
    ''' four non-None values.
    ''' </summary>
    Public Enum TrendState
        None = 0
        StrongUp
        WeakUp
        StrongDown
        WeakDown
    End Enum


    ''' <summary>
    ''' Produces one signal for each input index from 1 to count - 1, so signals(k) belongs to input
    ''' index k + 1 and the list is one shorter than the shortest input; with fewer than two usable
    ''' entries it is empty. Entry signals need a moving-average crossover confirmed by slope, ADX
    ''' and trend score, and exit signals override them when the trend weakens.
    ''' </summary>
    Public Function GenerateSignals(SMA7 As List(Of Single), SMA30 As List(Of Single), Slope As List(Of Single), ADX As List(Of Single), TrendScores As List(Of Integer)) As List(Of TradeSignal)
        Dim signals As New List(Of TradeSignal)

        Dim lastState As TrendState = TrendState.None

        ' count becomes the shortest input length, so no index runs past any list.
        Dim count As Integer = SMA7.Count
        If SMA30.Count < count Then count = SMA30.Count
        If Slope.Count < count Then count = Slope.Count
        If ADX.Count < count Then count = ADX.Count
        If TrendScores.Count < count Then count = TrendScores.Count

        For i = 1 To count - 1
            Dim signal As TradeSignal = TradeSignal.None

            ' === ENTRY LOGIC ===
            Dim prevDiff = SMA7(i - 1) - SMA30(i - 1)
            Dim currDiff = SMA7(i) - SMA30(i)

            ' Comparisons are strict, so a day where the averages are exactly equal counts as
            ' neither side. Example: SMA7 9.8 against SMA30 10, then 10.3 against 10.1, gives
            ' prevDiff -0.2 and currDiff 0.2, a cross up.
            Dim crossUp = prevDiff < 0 AndAlso currDiff > 0
            Dim crossDown = prevDiff > 0 AndAlso currDiff < 0

            ' A Buy also needs positive slope, ADX above 20 and a trend score above 30; a Sell
            ' needs the mirror with a score below -30. The two crossing flags cannot both be true,
            ' so at most one entry signal is set.
            If crossUp AndAlso Slope(i) > 0 AndAlso ADX(i) > 20 AndAlso TrendScores(i) > 30 Then
                signal = TradeSignal.Buy
            End If

            If crossDown AndAlso Slope(i) < 0 AndAlso ADX(i) > 20 AndAlso TrendScores(i) < -30 Then
                signal = TradeSignal.Sell
            End If

            ' === EXIT LOGIC ===
            Dim currentState = GetTrendState(TrendScores(i), TrendScores(i - 1))

            ' Tested after the entry logic, so an exit replaces any Buy or Sell at the same index.
            ' Scores 40, 50, 45: index 1 is StrongUp (50 > 40), index 2 is WeakUp (45 < 50) right
            ' after StrongUp, giving ExitBuy. Because lastState starts as None, index 1 is never
            ' an exit.
            If lastState = TrendState.StrongUp AndAlso currentState = TrendState.WeakUp Then
                signal = TradeSignal.ExitBuy
            End If
            If lastState = TrendState.StrongDown AndAlso currentState = TrendState.WeakDown Then
                signal = TradeSignal.ExitSell
            End If

            signals.Add(signal)
            ' Carries this index's state to the next iteration; exits depend on the change from
            ' one state to the next, not on a single state.
            lastState = currentState
        Next

        Return signals
    End Function
    ''' <summary>
    ''' The sign of curr picks up or down, with zero counting as up; strength depends on whether
    ''' curr moved further from zero than prev, and equal values give the weak state, e.g. curr 10
    ''' with prev 10 is WeakUp. Integer trend scores are widened to Single when passed in.
    ''' </summary>
    Public Function GetTrendState(curr As Single, prev As Single) As TrendState
        If curr >= 0 Then
            If curr > prev Then
                Return TrendState.StrongUp
            Else
                Return TrendState.WeakUp
            End If
        Else
            If curr < prev Then
                Return TrendState.StrongDown
            Else
                Return TrendState.WeakDown
            End If
        End If
    End Function
    ''' <summary>
    ''' Draws Buy and Sell arrows for each index up to the shortest of the three lists, using the
    ''' index as the X value; None and exit codes draw nothing. Returns at once if the area is not
    ''' on the chart.
    ''' </summary>
    Public Sub AddSignalsToChart(chart As Chart, signals As List(Of Integer), highs As List(Of Single), lows As List(Of Single), Optional AreaName As String = "MAS")
        ' Adds a marker Arow to the offset price to indicate a buy or sell signal in the indicated area

        If chart.ChartAreas.IndexOf(AreaName) = -1 Then Exit Sub
        Dim i As Integer

        Dim count As Integer = signals.Count
        If highs.Count < count Then count = highs.Count
        If lows.Count < count Then count = lows.Count

        Dim Sname = "Signals"
        Dim signalSeries As DataVisualization.Charting.Series
        If chart.Series.IndexOf(Sname) >= 0 Then
            signalSeries = chart.Series(Sname)
            ' Clearing keeps a single "Signals" series per chart, so each call replaces the
            ' previous markers instead of adding to them.
            signalSeries.Points.Clear()
        Else
            signalSeries = chart.Series.Add(Sname)
        End If


        signalSeries.ChartType = SeriesChartType.Point
        signalSeries.ChartArea = AreaName

        signalSeries.MarkerStyle = MarkerStyle.None
        signalSeries.YAxisType = AxisType.Primary

        For i = 0 To count - 1
            ' The offset is 1.2 times that bar's range and is added in both cases, so both arrows
            ' sit above the low: with high 105 and low 100 the offset is 6, placing a buy arrow at
            ' 106 and a sell arrow at 111.
            Dim offset As Single = CSng((highs(i) - lows(i)) * 1.2)
            If signals(i) = TradeSignal.Buy Then
                Dim idx = signalSeries.Points.AddXY(i, lows(i) + offset)
                With signalSeries.Points(idx)
                    .Label = "▲"

                    .LabelForeColor = Color.Cyan
                    .Font = New Font("Arial", 12, FontStyle.Bold)
                End With

            ElseIf signals(i) = TradeSignal.Sell Then
                Dim idx = signalSeries.Points.AddXY(i, highs(i) + offset)
                With signalSeries.Points(idx)
                    .Label = "▼"

                    .LabelForeColor = Color.Black
                    .Font = New Font("Arial", 12, FontStyle.Bold)
                End With

            End If
        Next

    End Sub

    ' Renders the tooltip display on the chart.
    Public Sub ToolTip1_Draw(sender As Object, e As DrawToolTipEventArgs)
        ' Draw handler for an owner-drawn tooltip: fills the tooltip bounds black and writes the
        ' text in white bold inside them. The font is created for each draw and disposed at the
        ' end.
        Dim myFont As New Font("Segoe UI", 10, FontStyle.Bold)

        ' Draw background.
        e.Graphics.FillRectangle(Brushes.Black, e.Bounds)

        ' Draw text.
        e.Graphics.DrawString(e.ToolTipText, myFont, Brushes.White, e.Bounds)
        myFont.Dispose()
    End Sub

    ''' <summary>
    ''' Gives the same result as CountSeriesInArea.
    ''' </summary>
    Public Function CountSeries_InArea(chart As Chart, areaName As String) As Integer
        Dim count As Integer = 0
        For Each s As Series In chart.Series
            If s.ChartArea = areaName Then
                count += 1
            End If
        Next
        Return count
    End Function

    ''' <summary>
    ''' Returns the date in the first comma-separated field of the first non-blank line after the
    ''' header line. No return type is declared, so the result is an Object holding a Date;
    ''' Date.Parse follows the current culture, so day-month order depends on regional settings.
    ''' </summary>
    Function GetLatestDatefromFile(fPath As String)
        Dim latestLine As String = Nothing
        Dim isFirstLine As Boolean = True
        Dim priorDay As Date = Today
        priorDay.AddDays(-1)
        ' Loop through each line in the file
        For Each dataLine In File.ReadLines(fPath)
            ' Skip empty lines
            If String.IsNullOrWhiteSpace(dataLine) Then
                Continue For
            End If

            ' Skip the header line, then take the first data line
            If isFirstLine Then
                ' The first non-blank line is taken as the header whatever it holds; ReadLines
                ' reads lazily, so Exit For stops reading once one data line is found.
                isFirstLine = False
            Else
                latestLine = dataLine
                Exit For
            End If
        Next dataLine
        ' Extract the first value and convert it to a date
        Dim firstValue As String = latestLine.Split(","c)(0)
        Dim latestdate As Date
        latestdate = Date.Parse(firstValue) ' Ensure proper parsing
        Return latestdate
    End Function

    ''' <summary>
    ''' Converts the current UTC time into the market's zone and treats the market as open Monday to
    ''' Friday from 9:00 up to but not including 16:00 local time, so 15:59 is open and 16:00
    ''' closed. Public holidays are not considered, and only "USA" and "Australia" are mapped to
    ''' zone ids here.
    ''' </summary>
    Public Function IsMarketClosed(region As String) As Boolean
        Dim TZone As String = ""
        Select Case region
            Case "USA"
                TZone = "Eastern Standard Time"
            Case "Australia"
                TZone = "AUS Eastern Standard Time"
        End Select

        ' Get the time zone info for the given region
        Dim marketTimeZone As TimeZoneInfo = TimeZoneInfo.FindSystemTimeZoneById(TZone)

        ' Get the current time in the market's time zone
        Dim marketTime As DateTime = TimeZoneInfo.ConvertTimeFromUtc(DateTime.UtcNow, marketTimeZone)

        ' Check if the market is closed
        If marketTime.DayOfWeek = DayOfWeek.Saturday OrElse marketTime.DayOfWeek = DayOfWeek.Sunday Then
            Return True ' Market is closed on weekends
        ElseIf marketTime.Hour < 9 OrElse marketTime.Hour >= 16 Then
            Return True ' Market is closed outside trading hours
        Else
            Return False ' Market is open
        End If
    End Function

    ''' <summary>
    ''' Converts each Single to Decimal, mapping NaN and infinities to 0 and values outside
    ''' Decimal's range to Decimal.MaxValue or MinValue by sign, so the output has the same count as
    ''' the input; Nothing gives an empty list.
    ''' </summary>
    Public Function ConvertlistTodecimal(singlelist As IEnumerable(Of Single)) As List(Of Decimal)
        If singlelist Is Nothing Then Return New List(Of Decimal)()

        Dim decList As New List(Of Decimal)

        For Each value As Single In singlelist
            If Single.IsNaN(value) OrElse Single.IsInfinity(value) Then
                decList.Add(0D)
            Else
                Try
                    decList.Add(Convert.ToDecimal(value))
                Catch ex As OverflowException
                    ' Single reaches about 3.4e38 while Decimal stops near 7.9e28, so very large
                    ' values overflow here.
                    decList.Add(If(value > 0, Decimal.MaxValue, Decimal.MinValue)) ' fallback
                End Try
            End If
        Next

        Return decList
    End Function

    ''' <summary>
    ''' Reverse conversion; Single holds about seven significant digits, so a Decimal such as
    ''' 12345.6789 comes back as roughly 12345.68. Nothing gives an empty list.
    ''' </summary>
    Public Function ConvertListToSingle(values As List(Of Decimal)) As List(Of Single)
        If values Is Nothing Then
            Return New List(Of Single)()
        End If

        Return values.Select(Function(x) Convert.ToSingle(x)).ToList()
    End Function

    ''' <summary>
    ''' Builds a blank, disabled, fixed-width label for padding a ToolStrip; any Position other than
    ''' "Left" aligns it right. AutoSize is turned off so the given Width is kept.
    ''' </summary>
    Public Function CreateSpacer(Position As String, Optional width As Integer = 100) As ToolStripLabel
        Dim spacer As ToolStripLabel = New ToolStripLabel()
        If Position = "Left" Then
            spacer.Alignment = ToolStripItemAlignment.Left
        Else
            spacer.Alignment = ToolStripItemAlignment.Right
        End If
        spacer.AutoSize = False
        spacer.Width = width
        spacer.Text = " " ' Invisible
        spacer.Enabled = False
        Return spacer
    End Function

End Module
