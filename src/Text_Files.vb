Imports System.Windows.Forms.DataVisualization.Charting

''' <summary>
''' Holds only Shared functions that return fixed help text. There is no state, so any form can call
''' them in any order without creating an instance.
''' </summary>
Public Class Text_Files

#Region "Checkbox tool tip descriptions"

    ''' <summary>
    ''' Declared without an As clause, so the return type is Object even though the value is always
    ''' a String. A caller that puts the result into a String property or parameter therefore relies
    ''' on conversion from Object. Every function in this class is declared the same way.
    ''' </summary>
    Public Shared Function BUY()
        ' One sentence with no vbCrLf, so the text carries no line break of its own. Nothing here
        ' ties it to a particular control.
        Return "Check this box to display Buy and Sell Points."
    End Function
    ''' <summary>
    ''' Like BUY, it is built from a single literal, so every call returns identical text. There is
    ''' nothing to set up before the first call.
    ''' </summary>
    Public Shared Function Zoom()
        ' The text asks the user to tick a box. Calling this function reads and changes no
        ' setting.
        Return "Check this box to Zoom Graph Area."
    End Function
    ''' <summary>
    ''' The same three lines about Bollinger Bands are repeated in MACD, ADX, RSI and OBV. Changing
    ''' the wording in one place leaves the others as they are.
    ''' </summary>
    Public Shared Function VOL()
        ' Three vbCrLf constants split the text into four lines: the title, then the Bollinger
        ' sentence broken after "to " and after "conditions,". The pieces carry their own trailing
        ' spaces and commas. Re-breaking them means checking that words neither run together nor
        ' gain doubled spaces.
        Return "Trading Volumes" & vbCrLf &
    "Use in conjunction with Bollinger Bands to " & vbCrLf &
       "identify potential overbought/oversold conditions," & vbCrLf &
        "trend strength, and breakout opportunities."
    End Function
    ''' <summary>
    ''' Returns a fixed prompt about crosshairs. Nothing is enabled by the call itself.
    ''' </summary>
    Public Shared Function xHairs()
        ' A single line with no break, and the casing "CrossHairs" is shown exactly as typed.
        Return "Check this box to enable CrossHairs."
    End Function

    ''' <summary>
    ''' Unlike BUY, Zoom and xHairs, this text does not begin with "Check this box". It states what
    ''' is shown at a chart point rather than asking for an action.
    ''' </summary>
    Public Shared Function PV()
        ' No trailing space or break, so a caller that appends more text must add its own
        ' separator.
        Return "Display Day and Price at chart Point."
    End Function
    ''' <summary>
    ''' The longest tip in this region: a short title line, a heading, then seven 🔹 sections. Most
    ''' entries are followed by two vbCrLf, leaving a blank line under each. The "How to read the
    ''' graph", "Key signals" and "Tip" headings take only one, so their first entry sits directly
    ''' below them. The final two vbCrLf make the text end with a line break followed by an empty
    ''' line.
    ''' </summary>
    Public Shared Function MAS()
        ' Keycap emoji such as 1️⃣ take three UTF-16 code units each, and pictographs such as 📊
        ' take a surrogate pair. String.Length therefore overstates the visible characters, and
        ' how they render depends on the display font. The source file must stay in an encoding
        ' that keeps them, such as UTF-8.
        Return "Moving Average Slope" & vbCrLf &
"📊 Moving Average Slope — How to Interpret" & vbCrLf & vbCrLf &
"🔹 What it shows" & vbCrLf & vbCrLf &
"The Moving Average Slope measures how fast a moving average is rising or falling." & vbCrLf & vbCrLf &
"Positive slope → Uptrend 📈" & vbCrLf & vbCrLf &
"Negative slope → Downtrend 📉" & vbCrLf & vbCrLf &
"Near zero → Sideways / consolidation" & vbCrLf & vbCrLf &
"🔹 How to read the graph" & vbCrLf &
"✅ Above zero line" & vbCrLf & vbCrLf &
"Market is trending up" & vbCrLf & vbCrLf &
"The higher the slope → the stronger the uptrend" & vbCrLf & vbCrLf &
"✅ Below zero line" & vbCrLf & vbCrLf &
"Market is trending down" & vbCrLf & vbCrLf &
"The lower the slope → the stronger the downtrend" & vbCrLf & vbCrLf &
"✅ Around zero" & vbCrLf & vbCrLf &
"Market is flat or ranging" & vbCrLf & vbCrLf &
"Weak or no clear trend" & vbCrLf & vbCrLf &
"🔹 Strength of trend" & vbCrLf & vbCrLf &
"Steep slope → strong momentum" & vbCrLf & vbCrLf &
"Shallow slope → weak trend" & vbCrLf & vbCrLf &
"Flattening slope → trend losing strength" & vbCrLf & vbCrLf &
"🔹 Key signals" & vbCrLf &
"🔼 Slope crosses above zero" & vbCrLf & vbCrLf &
"Potential start of an uptrend" & vbCrLf & vbCrLf &
"🔽 Slope crosses below zero" & vbCrLf & vbCrLf &
"Potential start of a downtrend" & vbCrLf & vbCrLf &
"⚠ Slope starts to flatten" & vbCrLf & vbCrLf &
"Trend may be slowing or reversing" & vbCrLf & vbCrLf &
"🔹 How to use it" & vbCrLf & vbCrLf &
"Combine with Moving Averages" & vbCrLf & vbCrLf &
"e.g. SMA crossover + positive slope = stronger signal" & vbCrLf & vbCrLf &
"Use with ADX" & vbCrLf & vbCrLf &
"Rising slope + high ADX = strong trend" & vbCrLf & vbCrLf &
"Avoid trading when slope is near zero (sideways market)" & vbCrLf & vbCrLf &
"🔹 Quick summary" & vbCrLf & vbCrLf &
"Above 0 → bullish" & vbCrLf & vbCrLf &
"Below 0 → bearish" & vbCrLf & vbCrLf &
"Increasing slope → strengthening trend" & vbCrLf & vbCrLf &
"Decreasing slope → weakening trend" & vbCrLf & vbCrLf &
"🔹 Tip" & vbCrLf &
"Moving Average Slope works best as a trend confirmation tool, not a standalone signal." & vbCrLf &
vbCrLf

    End Function
    ''' <summary>
    ''' Returns the single word "Volume." with its full stop and nothing else appended.
    ''' </summary>
    Public Shared Function Vx()
        Return "Volume."
    End Function
    ''' <summary>
    ''' Returns the single word "Market."; like Vx and Fs, it has no line break.
    ''' </summary>
    Public Shared Function Mb()
        Return "Market."
    End Function
    ''' <summary>
    ''' Returns the single word "Funny." as a fixed literal.
    ''' </summary>
    Public Shared Function Fs()
        Return "Funny."
    End Function
#End Region
#Region "Indicator Tooltip Descriptions"

    ''' <summary>
    ''' SMA7, SMA20 and SMA30 share one layout and differ only in the period number. An edit to one
    ''' is not carried over to the others.
    ''' </summary>
    Public Shared Function SMA7()
        ' The period number appears three times, in the title and in both price lines, so changing
        ' the period means editing all three. The title opens with one space and the heading with
        ' two, which moves them right of the unindented lines below. Each paired vbCrLf leaves a
        ' blank line between statements.
        Return " 7-day Simple Moving Average." & vbCrLf &
  "  Identify the Short-Term Trend" & vbCrLf & vbCrLf &
"Price above SMA7 → short-term uptrend" & vbCrLf & vbCrLf &
"Price below SMA7 → short-term downtrend" & vbCrLf & vbCrLf &
"It smooths out daily noise and gives a clearer direction."
    End Function
    Public Shared Function SMA20()
        ' Same text as SMA7 with 20 in place of 7. The heading still reads "Short-Term Trend", so
        ' a reader sees identical wording for both periods.
        Return " 20-day Simple Moving Average." & vbCrLf &
  "  Identify the Short-Term Trend" & vbCrLf & vbCrLf &
"Price above SMA20 → short-term uptrend" & vbCrLf & vbCrLf &
"Price below SMA20 → short-term downtrend" & vbCrLf & vbCrLf &
"It smooths out daily noise and gives a clearer direction."
    End Function
    Public Shared Function SMA30()
        ' This title has no leading space, unlike SMA7 and SMA20, so it starts one column further
        ' left than theirs. The remaining four lines match SMA20 apart from the period number.
        Return "30-day Simple Moving Average." & vbCrLf &
  "  Identify the Short-Term Trend" & vbCrLf & vbCrLf &
"Price above SMA30 → short-term uptrend" & vbCrLf & vbCrLf &
"Price below SMA30 → short-term downtrend" & vbCrLf & vbCrLf &
"It smooths out daily noise and gives a clearer direction."
    End Function
    ''' <summary>
    ''' Describes the closing price in general terms. Nothing in this string depends on the chart
    ''' data.
    ''' </summary>
    Public Shared Function Closing()
        ' Four numbered sections, each heading followed by a blank line. Several sentences are
        ' split across two pieces joined by a single vbCrLf, such as "considered the official" and
        ' "price for the trading day.", so they show as two short lines. Pieces that end in a
        ' space before the break leave that space at the line end. The indicators it lists each
        ' have their own tip in this region.
        Return " Daily Closing Prices" & vbCrLf &
"1️⃣ Most Important Daily Reference Price" & vbCrLf & vbCrLf &
"The closing price is considered the official" & vbCrLf &
"price for the trading day." & vbCrLf & vbCrLf &
"Used to evaluate performance" & vbCrLf & vbCrLf &
"Reported in news and financial summaries" & vbCrLf & vbCrLf &
"2️⃣ Basis for Technical Indicators" & vbCrLf & vbCrLf &
"Many indicators use the closing price because " & vbCrLf &
"it reflects the final consensus of traders:" & vbCrLf & vbCrLf &
"Moving averages (SMA20, SMA30, SMA200)" & vbCrLf & vbCrLf &
"RSI, MACD, Williams %R" & vbCrLf & vbCrLf &
"Bollinger Bands" & vbCrLf & vbCrLf &
"OBV (uses closing direction)" & vbCrLf & vbCrLf &
"Closing data is more stable & meaningful " & vbCrLf &
"than intraday spikes." & vbCrLf & vbCrLf &
"3️⃣ Determines Profits/Losses" & vbCrLf & vbCrLf &
"End-of-day position value & portfolio " & vbCrLf &
"calculations often use the closing price." & vbCrLf & vbCrLf &
"4️⃣ Market Sentiment Signal" & vbCrLf & vbCrLf &
"The closing price shows where traders " & vbCrLf &
"want to hold positions overnight — " & vbCrLf &
"often a stronger signal than intraday movement." & vbCrLf & vbCrLf &
"Close near day high → bullish sentiment" & vbCrLf & vbCrLf &
"Close near day low → bearish sentiment."

    End Function
    ''' <summary>
    ''' Only three lines. Per the band formula in Manual, an N-period SMA of 50 with a standard
    ''' deviation of 1.5 gives an upper band of 50 + 3 = 53 and a lower band of 50 - 3 = 47.
    ''' </summary>
    Public Shared Function Bollinger()
        ' The second piece has no trailing space and the third has a leading one. The space
        ' therefore lands at the start of the third line instead of the end of the second.
        Return "Bollinger Bands are used to measure price volatility " & vbCrLf &
        "and help identify potential overbought/oversold" & vbCrLf &
        " conditions, trend strength, and breakout opportunities."
    End Function
    ''' <summary>
    ''' %R runs from 0 at the highest high to -100 at the lowest low. A value of -50 puts the close
    ''' midway in the recent range.
    ''' </summary>
    Public Shared Function Williams()
        ' Worked through the %K formula in Manual and the relation in the SO summary: a highest
        ' high of 60, a lowest low of 40 and a close of 55 give %K = 15 / 20 × 100 = 75, so %R is
        ' -25. That value lies in neither zone named here. A close of 58 gives %K 90 and %R -10,
        ' which is inside the 0 to -20 band.
        Return "Williams %R is a momentum oscillator that" & vbCrLf &
        " measures how close the current price is to" & vbCrLf &
        "the recent highest high and lowest low." & vbCrLf & vbCrLf &
        "1️⃣ Identify Overbought/Oversold Conditions" & vbCrLf & vbCrLf &
        "0 to -20 → Overbought (price may pull back)" & vbCrLf & vbCrLf &
        "-80 to -100 → Oversold (price may bounce)" & vbCrLf & vbCrLf &
        "It tells you where price is within the recent" & vbCrLf &
        "trading range." & vbCrLf & vbCrLf &
        "2️⃣ Measure Momentum & Price Reversals" & vbCrLf & vbCrLf &
        "Williams %R shows when momentum is slowing " & vbCrLf &
        "or reversing:" & vbCrLf & vbCrLf &
        "Moving up from oversold" & vbCrLf &
        "→ bullish momentum shift" & vbCrLf & vbCrLf &
        "Moving down from overbought " & vbCrLf &
        "→ bearish momentum shift" & vbCrLf & vbCrLf &
        "3️⃣ Spot Trend Exhaustion" & vbCrLf & vbCrLf &
        "If price keeps rising but %R begins falling " & vbCrLf &
        "→ potential weakening bullish trend" & vbCrLf & vbCrLf &
        "Likewise for falling price." & vbCrLf & vbCrLf &
        "4️⃣ Better Entries/Exits in Trends" & vbCrLf & vbCrLf &
        "In strong trends:" & vbCrLf & vbCrLf &
        "Uptrend: buy when %R dips into " & vbCrLf &
        "oversold (-80 to -100) and turns up" & vbCrLf & vbCrLf &
        "Downtrend: sell or short when %R " & vbCrLf &
        "rises into overbought (0 to -20) and turns down" & vbCrLf & vbCrLf &
        "It helps time entries more precisely " & vbCrLf &
        "than RSI in trending markets."
    End Function
    ''' <summary>
    ''' Tooltip text only. The PSAR formula the user reads is in the Manual text, not here.
    ''' </summary>
    Public Shared Function PSAR()
        ' Using the Manual formula, a previous PSAR of 100, an extreme point of 110 and AF 0.02
        ' give 100 + 0.02 × 10 = 100.2. AF starts at 0.02 and rises 0.02 per period, so it reaches
        ' the 0.2 cap after nine increases and stays there.
        Return " Potential Trend Reversals." & vbCrLf & vbCrLf &
    "1️⃣ Identify Trend Direction" & vbCrLf & vbCrLf &
    "Dots below price → uptrend" & vbCrLf & vbCrLf &
    "Dots above price → downtrend" & vbCrLf & vbCrLf &
    "In an uptrend, the PSAR rises " & vbCrLf &
    "under price — suggesting where a " & vbCrLf &
    "stop could follow price upward." & vbCrLf & vbCrLf &
    "In a downtrend, it falls above " & vbCrLf &
    "price — trailing downward." & vbCrLf & vbCrLf &
    "It helps traders lock in profits " & vbCrLf &
    "during trends." & vbCrLf & vbCrLf &
    "3️⃣ Spot Potential Reversals" & vbCrLf & vbCrLf &
    "When dots 'flip' sides:" & vbCrLf & vbCrLf &
    "From below to above" & vbCrLf &
    "price → bearish reversal signal" & vbCrLf & vbCrLf &
    "From above to below " & vbCrLf &
    "price → bullish reversal signal" & vbCrLf & vbCrLf &
    "This flip often happens early" & vbCrLf &
    "in trend changes — sometimes " & vbCrLf &
    "too early in choppy markets."

    End Function
    ''' <summary>
    ''' A worked EMA with the Manual formula: N = 9 gives K = 2 / 10 = 0.2. A close of 52 after a
    ''' previous EMA of 50 then gives 52 × 0.2 + 50 × 0.8 = 50.4. EMA12, EMA26 and EMA9 named here
    ''' are the same periods Manual gives for MACD.
    ''' </summary>
    Public Shared Function EMA()
        ' Four numbered sections. The last three lines of section 4 are joined by single vbCrLf,
        ' so they form a tight block, and the text ends without a trailing break.
        Return " Exponential Moving Average." & vbCrLf & vbCrLf &
    "1️⃣ Identify Trend Direction" & vbCrLf & vbCrLf &
    "Price above EMA → uptrend bias" & vbCrLf & vbCrLf &
    "Price below EMA → downtrend bias" & vbCrLf & vbCrLf &
    "Common EMAs:" & vbCrLf & vbCrLf &
    "EMA12 & EMA26 (used in MACD)" & vbCrLf & vbCrLf &
    "EMA9 (MACD signal line)" & vbCrLf & vbCrLf &
    "EMA20, EMA50, EMA200 for chart trend " & vbCrLf &
    "structure" & vbCrLf & vbCrLf &
    "2️⃣ React Faster to Price Changes" & vbCrLf & vbCrLf &
    "EMA responds quicker than SMA," & vbCrLf &
    "making it useful for:" & vbCrLf & vbCrLf &
    "Short-term trading" & vbCrLf & vbCrLf &
    "Fast-moving markets" & vbCrLf & vbCrLf &
    "Early trend entry signals" & vbCrLf & vbCrLf &
    "3️⃣ Support & Resistance" & vbCrLf & vbCrLf &
    "EMAs often act as dynamic support" & vbCrLf &
    "and resistance:" & vbCrLf & vbCrLf &
    "Price pulls back to EMA and bounces" & vbCrLf &
    "→ trend still strong" & vbCrLf & vbCrLf &
    "Price breaks through EMA" & vbCrLf &
    "→ trend weakening or reversing" & vbCrLf & vbCrLf &
    "Common setups:" & vbCrLf & vbCrLf &
    "EMA20 or EMA21 — swing traders" & vbCrLf & vbCrLf &
    "EMA50 — medium-term support" & vbCrLf & vbCrLf &
    "EMA200 — long-term trend line" & vbCrLf & vbCrLf &
    "4️⃣ Momentum & Trend Strength" & vbCrLf & vbCrLf &
    "Rising EMA slope → momentum increasing" & vbCrLf &
    "Flattening EMA → consolidation" & vbCrLf &
    "Falling EMA → momentum decreasing"
    End Function
    ''' <summary>
    ''' The Manual text names 12, 26 and 9 as the MACD periods. Keep this tooltip and the Manual
    ''' consistent if either is changed.
    ''' </summary>
    Public Shared Function MACD()
        ' The four ✅ lines are joined by single vbCrLf, so they show as a compact list with no
        ' blank lines. Worked with the Manual definitions: an EMA12 of 51.0 and an EMA26 of 50.2
        ' give a MACD line of 0.8. A signal line of 0.5 then gives a histogram of 0.3.
        Return " MACD (Moving Average Convergence Divergence) is " & vbCrLf &
"a trend-following momentum indicator used to identify:" & vbCrLf & vbCrLf &
"✅ Trend direction" & vbCrLf &
"✅ Trend strength" & vbCrLf &
"✅ Momentum shifts" & vbCrLf &
"✅ Potential reversals" & vbCrLf &
"Use in conjunction with Bollinger Bands to " & vbCrLf &
 "identify potential overbought/oversold conditions," & vbCrLf &
  "trend strength, and breakout opportunities."
    End Function
    ''' <summary>
    ''' The text gives 25 as the strong-trend threshold and 20 as the weak-trend threshold. Readings
    ''' between 20 and 25 fall in neither band as worded.
    ''' </summary>
    Public Shared Function ADX()
        ' The title opens with four spaces. Worked DX with the Manual formula: +DI 30 and -DI 10
        ' give 100 × |20 / 40| = 50, while equal +DI and -DI give a DX of 0. ADX is then an EMA of
        ' such DX values, so a run of 50s sits well above the 25 strong-trend line quoted here.
        Return "    Average Directional Index." & vbCrLf &
"Use in conjunction with Bollinger Bands to " & vbCrLf &
       "identify potential overbought/oversold conditions," & vbCrLf &
        "trend strength, and breakout opportunities." & vbCrLf & vbCrLf &
"The ADX (Average Directional Index) " & vbCrLf &
"is a trend-strength indicator." & vbCrLf &
"Its purpose is not to show trend direction," & vbCrLf &
"but to measure how strong a trend is," & vbCrLf &
"whether up or down." & vbCrLf & vbCrLf &
"✅ Main Purpose of ADX" & vbCrLf &
"1️⃣ Measure Trend Strength" & vbCrLf & vbCrLf &
"ADX > 25 → Strong trend (up or down)" & vbCrLf & vbCrLf &
"ADX < 20 → Weak/no trend (sideways market)" & vbCrLf & vbCrLf &
"ADX rising → Trend gaining strength" & vbCrLf & vbCrLf &
"ADX falling → Trend losing strength" & vbCrLf & vbCrLf &
"It helps you decide when to trade trends," & vbCrLf &
"and when to stay out because price is choppy." & vbCrLf & vbCrLf &
"🎯 Why ADX Matters" & vbCrLf & vbCrLf &
"Many indicators give false signals " & vbCrLf &
"in sideways markets." & vbCrLf &
"ADX filters them out." & vbCrLf & vbCrLf &
"Example:" & vbCrLf & vbCrLf &
"MACD says 'buy'" & vbCrLf & vbCrLf &
"RSI looks good" & vbCrLf & vbCrLf &
"But ADX < 20 → skip trade, trend too weak " & vbCrLf &
"→ avoid whipsaw"
    End Function
    ''' <summary>
    ''' The vbTab characters only line up as columns if the control showing the text honours tab
    ''' stops. The zone table itself uses " | " separators and does not depend on tabs.
    ''' </summary>
    Public Shared Function RSI()
        ' Worked with the Manual formula: an average gain of 1.2 and an average loss of 0.6 give
        ' RS = 2 and RSI = 100 - 100 / 3 ≈ 66.7. The zone table places that in 50–70, bullish
        ' momentum. An RS of 1 gives exactly 50, the balance point the text names. Each divergence
        ' label ends in vbTab followed at once by vbCrLf, so the tab produces no visible column.
        Return "    Relative Strength Index (RSI)." & vbCrLf &
"Use in conjunction with Bollinger Bands to " & vbCrLf &
       "identify potential overbought/oversold conditions," & vbCrLf &
        "trend strength, and breakout opportunities." & vbCrLf & vbCrLf &
"✅ Main Purpose of RSI" & vbCrLf &
"1️⃣ Identify Overbought & Oversold" & vbCrLf & vbCrLf &
"RSI > 70 → Overbought (price may pull back or pause)" & vbCrLf & vbCrLf &
"RSI < 30 → Oversold (price may bounce or reverse)" & vbCrLf & vbCrLf &
"It helps detect exhaustion in price moves." & vbCrLf & vbCrLf &
"2️⃣ Spot Momentum Shifts" & vbCrLf & vbCrLf &
"RSI rising = increasing bullish momentum" & vbCrLf &
"RSI falling = increasing bearish momentum" & vbCrLf & vbCrLf &
"Good early warning of trend changes." & vbCrLf & vbCrLf &
"3️⃣ Confirm Trends" & vbCrLf & vbCrLf &
"RSI stays above 50 in uptrends" & vbCrLf & vbCrLf &
"RSI stays below 50 in downtrends" & vbCrLf & vbCrLf &
"50 level = momentum balance point" & vbCrLf & vbCrLf &
"4️⃣ Detect Divergence" & vbCrLf & vbCrLf &
"When price and RSI disagree:" & vbCrLf & vbCrLf &
"Type" & vbTab & "Meaning" & vbCrLf &
"Bullish divergence" & vbTab & vbCrLf &
"Price lower low, RSI higher low " & vbCrLf &
"→ possible reversal up" & vbCrLf & vbCrLf &
"Bearish divergence" & vbTab & vbCrLf &
"Price higher high, RSI lower high" & vbCrLf &
"→ possible reversal down" & vbCrLf & vbCrLf &
"Strong reversal signals, especially on higher timeframes." & vbCrLf & vbCrLf &
"🎯 Key RSI Zones" & vbCrLf &
"RSI Value" & vbTab & "Interpretation" & vbCrLf & vbCrLf &
"70 | Overbought" & vbCrLf &
"50–70 | Bullish momentum" & vbCrLf &
"30–50 | Bearish momentum" & vbCrLf &
"<30 | Oversold" & vbCrLf & vbCrLf &
" Tip" & vbCrLf & vbCrLf &
"RSI can stay overbought/oversold in strong trends — don’t use it alone."
    End Function
    ''' <summary>
    ''' Over the same period, Williams %R equals %K minus 100. An SO of 80 therefore matches a %R of
    ''' -20, and an SO of 20 matches -80, which is why the two tooltips quote mirrored thresholds.
    ''' </summary>
    Public Shared Function SO()
        ' Worked with the Manual %K formula: close 55, lowest low 40 and highest high 60 give 75,
        ' between the 20 and 80 levels quoted here. A close at the highest high gives 100 and at
        ' the lowest low gives 0. %D is a 3-period SMA of %K, so %K values of 70, 75 and 80 give a
        ' %D of 75.
        Return "Stochastic Oscillator (SO) " & vbCrLf & vbCrLf &
"✅ Purpose of the Stochastic Oscillator (SO)" & vbCrLf & vbCrLf &
"The Stochastic Oscillator is a momentum " & vbCrLf &
"indicator that compares the current " & vbCrLf &
"closing price to the high–low range over" & vbCrLf &
"a set period (commonly 14 periods)." & vbCrLf & vbCrLf &
"Its main purposes are:" & vbCrLf & vbCrLf &
"1️⃣ Identify Overbought & Oversold Levels" & vbCrLf & vbCrLf &
"SO > 80 → Overbought (trend may pause or reverse)" & vbCrLf & vbCrLf &
"SO < 20 → Oversold (bounce/reversal possible)" & vbCrLf & vbCrLf &
"Similar to RSI, but more sensitive and reacts faster." & vbCrLf & vbCrLf &
"2️⃣ Detect Momentum Shifts" & vbCrLf & vbCrLf &
"Stochastic shows when momentum is accelerating or" & vbCrLf &
"weakening — often before price turns." & vbCrLf & vbCrLf &
"%K crossing above %D → bullish momentum" & vbCrLf & vbCrLf &
"%K crossing below %D → bearish momentum" & vbCrLf & vbCrLf &
"(%K = fast line, %D = smoothed line)" & vbCrLf & vbCrLf &
"3️⃣ Spot Trend Exhaustion & Reversals" & vbCrLf & vbCrLf &
"If price makes a new high but Stochastics" & vbCrLf &
"makes a lower high → trend weakening " & vbCrLf &
"(bearish divergence)" & vbCrLf &
"Opposite for bullish divergence." & vbCrLf & vbCrLf &
"4️⃣ Confirm Trend Strength & Pullbacks" & vbCrLf & vbCrLf &
"In strong uptrends:" & vbCrLf & vbCrLf &
"SO may stay near 80+ for long periods" & vbCrLf & vbCrLf &
"Dips toward oversold (20 area) and" & vbCrLf &
"turning up = buy signal" & vbCrLf & vbCrLf &
"In strong downtrends:" & vbCrLf & vbCrLf &
"SO may stay under 20 for long periods" & vbCrLf & vbCrLf &
"Rallies toward 80 then turning down " & vbCrLf &
"= sell signal."
    End Function
    ''' <summary>
    ''' Unlike RSI and SO, this tip quotes no numeric overbought or oversold levels. It says only
    ''' "extremely high" and "extremely low".
    ''' </summary>
    Public Shared Function ROC()
        ' With the Manual formula, a close of 110 against 100 N periods earlier gives (110 - 100)
        ' / 100 × 100 = 10, a positive ROC. A close of 90 against 100 gives -10. The result is a
        ' percentage change rather than a position in a range, so it has no fixed upper limit to
        ' quote.
        Return " Rate of Change (ROC)." & vbCrLf & vbCrLf &
"✅ Main Purpose of ROC" & vbCrLf &
"1️⃣ Measure Momentum" & vbCrLf & vbCrLf &
"Positive ROC → price is rising" & vbCrLf & vbCrLf &
"Negative ROC → price is falling" & vbCrLf & vbCrLf &
"The larger the absolute value, the stronger" & vbCrLf &
"the momentum." & vbCrLf & vbCrLf &
"2️⃣ Identify Overbought & Oversold Conditions" & vbCrLf & vbCrLf &
"Extremely high ROC → price may be " & vbCrLf &
"overextended (overbought)" & vbCrLf & vbCrLf &
"Extremely low ROC → price may be oversold" & vbCrLf & vbCrLf &
"Unlike RSI or Stochastic, ROC is purely" & vbCrLf &
"rate-based, not relative to a range." & vbCrLf & vbCrLf &
"3️⃣ Spot Divergence" & vbCrLf & vbCrLf &
"Price makes new high, ROC makes " & vbCrLf &
"lower high → bearish divergence " & vbCrLf &
"→ trend weakening" & vbCrLf & vbCrLf &
"Price makes new low, ROC makes " & vbCrLf &
"higher low → bullish divergence " & vbCrLf &
"→ potential reversal" & vbCrLf & vbCrLf &
"4️⃣ Confirm Trend Strength" & vbCrLf & vbCrLf &
"Rising ROC in an uptrend" & vbCrLf &
"→ strong bullish momentum" & vbCrLf & vbCrLf &
"Falling ROC in a downtrend " & vbCrLf &
"→ strong bearish momentum" & vbCrLf & vbCrLf &
"ROC near zero → trend losing strength" & vbCrLf &
"/ sideways market"
    End Function
    ''' <summary>
    ''' The title is indented four spaces, as in ADX and RSI, and is followed by the same three
    ''' Bollinger lines.
    ''' </summary>
    Public Shared Function OBV()
        ' Worked with the Manual rule: an OBV of 1,000 followed by a higher close on volume 200
        ' gives 1,200. A lower close on volume 150 then gives 1,050, and an unchanged close leaves
        ' 1,050. Only the direction of the close decides the sign; the size of the price move does
        ' not enter.
        Return "    On-Balance Volume (OBV)." & vbCrLf &
"Use in conjunction with Bollinger Bands to " & vbCrLf &
       "identify potential overbought/oversold conditions," & vbCrLf &
        "trend strength, and breakout opportunities." & vbCrLf & vbCrLf &
"✅ Main Purpose of OBV" & vbCrLf & vbCrLf &
"1️⃣ Confirm Trend Strength" & vbCrLf & vbCrLf &
"Price rising + OBV rising " & vbCrLf &
"→ strong bullish trend" & vbCrLf & vbCrLf &
"Price falling + OBV falling " & vbCrLf &
"→ strong bearish trend" & vbCrLf & vbCrLf &
"Volume confirms that the trend " & vbCrLf &
"is supported by market participation." & vbCrLf & vbCrLf &
"2️⃣ Spot Divergences" & vbCrLf & vbCrLf &
"Price rising, OBV falling → trend" & vbCrLf &
"may be weakening → possible reversal" & vbCrLf & vbCrLf &
"Price falling, OBV rising → bearish trend " & vbCrLf &
"losing momentum → potential upside" & vbCrLf & vbCrLf &
"Divergences can provide early warning" & vbCrLf &
"signals before price reacts." & vbCrLf & vbCrLf &
"3️⃣ Detect Accumulation / Distribution" & vbCrLf & vbCrLf &
"OBV increasing while price flat " & vbCrLf &
"→ accumulation (buyers quietly building positions)" & vbCrLf & vbCrLf &
"OBV decreasing while price flat " & vbCrLf &
"→ distribution (sellers offloading positions)" & vbCrLf & vbCrLf &
"This helps identify hidden market " & vbCrLf &
"moves before price breakout." & vbCrLf & vbCrLf &
"4️⃣ Confirm Breakouts" & vbCrLf & vbCrLf &
"Price breaks key resistance or support" & vbCrLf & vbCrLf &
"OBV rising in sync → breakout is " & vbCrLf &
"more likely to succeed" & vbCrLf & vbCrLf &
"OBV flat or declining → breakout" & vbCrLf &
"may fail (false breakout)" & vbCrLf & vbCrLf &
"5️⃣ Complement Other Indicators" & vbCrLf & vbCrLf &
"OBV doesn’t indicate overbought/oversold." & vbCrLf & vbCrLf &
"It works best with:" & vbCrLf &
"SMA/EMA → trend direction" & vbCrLf &
"MACD → momentum" & vbCrLf &
"ADX → trend strength" & vbCrLf & vbCrLf &
"This adds volume confirmation to your " & vbCrLf &
"price-based signals."
    End Function
    ''' <summary>
    ''' The apostrophe before the title is inside the quotes and is shown to the user as typed.
    ''' </summary>
    Public Shared Function CCI()
        ' The four ✅ lines have single breaks with no blank lines between them, and the tip gives
        ' no numeric levels. Worked with the Manual formula: high 12, low 10 and close 11 give a
        ' typical price of 11. With an SMA of typical price of 10 and a mean deviation of 0.5, CCI
        ' = 1 / (0.015 × 0.5) ≈ 133.3.
        Return " 'Commodity Channel Index (CCI) " & vbCrLf & vbCrLf &
"CCI is a technical indicator used to identify:" & vbCrLf & vbCrLf &
"✅ Overbought / oversold levels" & vbCrLf &
"✅ Trend reversals" & vbCrLf &
"✅ Momentum strength" & vbCrLf &
"✅ Early entry/exit points in trending or ranging markets"
    End Function
    ''' <summary>
    ''' Stop example: an entry of 50, an ATR of 2 and a multiplier of 3 put a long stop at 44 and a
    ''' short stop at 56.
    ''' </summary>
    Public Shared Function ATR()
        ' Worked true range per Manual: high 52, low 50 and previous close 49 give Max(2, 3, 1) =
        ' 3. A gap from the previous close therefore counts even when the day's own range is
        ' small. ATR is the SMA of these values, so true ranges of 3, 2 and 4 over N = 3 give an
        ' ATR of 3.
        Return " Average True Range (ATR)." & vbCrLf & vbCrLf &
"The ATR (Average True Range) is a " & vbCrLf &
"volatility indicator that measures" & vbCrLf &
"the degree of price movement over " & vbCrLf &
"a given period, regardless of direction." & vbCrLf & vbCrLf &
"It does not indicate trend direction" & vbCrLf &
"or momentum — it purely quantifies " & vbCrLf &
"how much the price is moving." & vbCrLf & vbCrLf &
"✅ Main Purpose of ATR" & vbCrLf &
"1️⃣ Measure Volatility" & vbCrLf & vbCrLf &
"High ATR → price is moving strongly " & vbCrLf &
"(high volatility)" & vbCrLf & vbCrLf &
"Low ATR → price is quiet " & vbCrLf &
"(low volatility, consolidation)" & vbCrLf & vbCrLf &
"ATR expands during breakouts or trending" & vbCrLf &
"periods and contracts during ranges." & vbCrLf & vbCrLf &
"2️⃣ Position Sizing & Risk Management" & vbCrLf & vbCrLf &
"Traders often use ATR to determine " & vbCrLf &
"stop-loss placement:" & vbCrLf & vbCrLf &
"Wider ATR → wider stops needed to " & vbCrLf &
"avoid being stopped out" & vbCrLf & vbCrLf &
"Smaller ATR → tighter stops possible" & vbCrLf & vbCrLf &
"It helps adjust trade size to" & vbCrLf &
"market conditions." & vbCrLf & vbCrLf &
"3️⃣ Identify Potential Breakouts" & vbCrLf & vbCrLf &
"ATR spikes → likely strong moves ahead" & vbCrLf & vbCrLf &
"ATR squeeze → low volatility →" & vbCrLf &
"breakout possible soon" & vbCrLf & vbCrLf &
"Used to detect volatility " & vbCrLf &
"contraction/expansion patterns." & vbCrLf & vbCrLf &
"4️⃣ Trailing Stops" & vbCrLf & vbCrLf &
"ATR-based trailing stops adjust " & vbCrLf &
"for market volatility:" & vbCrLf & vbCrLf &
"Stop = Entry ± (ATR × multiplier)" & vbCrLf & vbCrLf &
"Keeps you in trends while allowing " & vbCrLf &
"normal price fluctuations" & vbCrLf & vbCrLf &
"5️⃣ Complement Trend Indicators" & vbCrLf & vbCrLf &
"ATR is often combined with:" & vbCrLf & vbCrLf &
"SMA / EMA → trend direction" & vbCrLf & vbCrLf &
"MACD / RSI → momentum confirmation" & vbCrLf & vbCrLf &
"Bollinger Bands → volatility pattern" & vbCrLf & vbCrLf &
"Helps avoid trading in quiet, choppy markets."
    End Function
    ''' <summary>
    ''' The bands 0–1, 2–3, 4–5, 6–7 and 8–10 cover every whole score from 0 to 10 exactly once. A
    ''' score outside 0 to 10, or a fractional one such as 7.5, matches no band in this text.
    ''' </summary>
    Public Shared Function Trend_Scores()
        ' The two examples at the end line up with the bands: a score of 9 falls in Strong Bullish
        ' (8–10) and a score of 3 in Moderate Bearish (2–3). Each band block has a title, one
        ' description line and an Action list. The text ends with a vbCrLf after the last example
        ' line.
        Return "📊 HOW TO INTERPRET TREND SCORES" & vbCrLf & vbCrLf &
"🟢 Strong Bullish (8–10)" & vbCrLf &
"Trend is strong and confirmed" & vbCrLf &
"👉 Action:" & vbCrLf &
"Look for BUY opportunities" & vbCrLf &
"Hold existing positions" & vbCrLf & vbCrLf &
"🟡 Moderate Bullish (6–7)" & vbCrLf &
"Trend forming, but not fully confirmed" & vbCrLf &
"👉 Action:" & vbCrLf &
"Early entry possible" & vbCrLf &
"Watch for confirmation" & vbCrLf &
"⚪ Neutral (4–5)" & vbCrLf &
"No clear trend (sideways market)" & vbCrLf &
"👉 Action:" & vbCrLf &
"Avoid trend strategies" & vbCrLf &
"Consider mean reversion instead" & vbCrLf & vbCrLf &
"🟠 Moderate Bearish (2–3)" & vbCrLf &
"Weak downtrend forming" & vbCrLf &
"👉 Action:" & vbCrLf &
"Be cautious with longs" & vbCrLf &
"Watch for breakdown" & vbCrLf & vbCrLf &
"🔴 Strong Bearish (0–1)" & vbCrLf &
"Strong downtrend" & vbCrLf &
"👉 Action:" & vbCrLf &
"Look for SELL / short" & vbCrLf &
"Avoid buying" & vbCrLf & vbCrLf &
"🧠 Key insight" & vbCrLf &
"👉 The score is not a signal by itself" & vbCrLf &
"It tells you:" & vbCrLf &
"How strong is the current trend?" & vbCrLf &
"🚀 Best way to use it (very important)" & vbCrLf &
"✔️ Combine with signals" & vbCrLf & vbCrLf &
"Example:" & vbCrLf & vbCrLf &
"Trend Score = 9" & vbCrLf &
"AND RSI crosses up" & vbCrLf &
"→ STRONG BUY" & vbCrLf &
"✔️ Filter bad trades" & vbCrLf &
"Trend Score = 3" & vbCrLf &
"→ Ignore breakout signals" & vbCrLf
    End Function
    ''' <summary>
    ''' The R1, R2, S1 and S2 levels this tip mentions are defined in the Manual formula list.
    ''' </summary>
    Public Shared Function PP()
        ' Worked with the Manual formulas: high 12, low 9 and close 12 give PP = 33 / 3 = 11. That
        ' makes R1 = 22 - 9 = 13, S1 = 22 - 12 = 10, R2 = 11 + 3 = 14 and S2 = 11 - 3 = 8. R2 and
        ' S2 always sit one full high-low range either side of PP.
        Return "Pivot Points (PP)." & vbCrLf & vbCrLf &
"Pivot Points are used to identify key " & vbCrLf &
"support and resistance " & vbCrLf &
"levels based on the previous period’s " & vbCrLf &
"price action." & vbCrLf & vbCrLf &
"✅ Main Purpose of Pivot Points (PP)" & vbCrLf &
"1️⃣ Identify Potential " & vbCrLf &
"Support & Resistance Levels" & vbCrLf & vbCrLf &
"The main pivot point (PP) acts " & vbCrLf &
"as the primary price level" & vbCrLf & vbCrLf &
"Additional levels (R1, R2, S1, S2, etc.) " & vbCrLf &
"indicate possible resistance (R) " & vbCrLf &
"and support (S) zones" & vbCrLf & vbCrLf &
"Traders use these levels to anticipate " & vbCrLf &
"price reaction points" & vbCrLf & vbCrLf &
"2️⃣ Determine Market Bias" & vbCrLf & vbCrLf &
"Price above PP → bullish bias" & vbCrLf & vbCrLf &
"Price below PP → bearish bias" & vbCrLf & vbCrLf &
"It’s a quick way to assess intraday" & vbCrLf &
"or short-term sentiment." & vbCrLf & vbCrLf &
"3️⃣ Guide Entry & Exit Points" & vbCrLf & vbCrLf &
"Buy near support (S1, S2) with " & vbCrLf &
"stop slightly below" & vbCrLf & vbCrLf &
"Sell near resistance (R1, R2) with " & vbCrLf &
"stop slightly above" & vbCrLf & vbCrLf &
"Combine with other indicators for confirmation " & vbCrLf &
"(RSI, MACD, ADX, etc.)" & vbCrLf & vbCrLf &
"4️⃣ Measure Potential Price Moves" & vbCrLf & vbCrLf &
"R1/R2 and S1/S2 give target zones " & vbCrLf &
"for breakout or reversal" & vbCrLf & vbCrLf &
"Helps in risk/reward calculations" & vbCrLf & vbCrLf &
"5️⃣ Useful for Any Timeframe" & vbCrLf & vbCrLf &
"Daily pivot points → intraday trading" & vbCrLf & vbCrLf &
"Weekly/monthly pivots → swing trading" & vbCrLf & vbCrLf &
"Pivot points work because many" & vbCrLf &
"traders watch the same levels, " & vbCrLf &
"so they often become self-fulfilling."
    End Function
    ''' <summary>
    ''' Every formula in this text is display text only. Nothing in this class evaluates it, so
    ''' editing a formula here changes only what the user reads.
    ''' </summary>
    Public Shared Function Manual()
        ' EMA weight example: K = 2 / (N + 1), so N = 12 gives about 0.154, N = 20 about 0.095 and
        ' N = 26 about 0.074. A larger N gives yesterday's EMA more weight.
        Return "         " & vbCrLf &
"              STOCK   MARKET   ANALYZER" & vbCrLf & vbCrLf &
"  Stock Market Analyzer (SMA) displays in graphical form " & vbCrLf &
"  the daily fluctuations in a chosen companies shares." & vbCrLf & vbCrLf &
"  There is a comprehensive choice of  Technical indicators; including:" & vbCrLf & vbCrLf &
"     Trend Strength Indicators  SMA7, SMA20, SMA30, EMA, PSAR, ADX," & vbCrLf & vbCrLf &
"     Volatility Indicators:  Bollinger Bands,  ATR" & vbCrLf & vbCrLf &
"     Momentum Indicators:  RSI, MACD, SO, ROC, Williams %R" & vbCrLf & vbCrLf &
"     Support/Resistance Indicators:  PP, CCI" & vbCrLf & vbCrLf &
"     Volume Indicators:  OBV, Volume MA" & vbCrLf & vbCrLf &
"  The indicators can be displayed individually, or in groups, for comparing" & vbCrLf &
"  two or more trends." & vbCrLf & vbCrLf &
"  The user can select which companies stock to analyze from a list of included companies." & vbCrLf &
"  Additional companies can be added if desired." & vbCrLf & vbCrLf &
"  By default a free data provider is used (Stooq). However the user can choose from a short" & vbCrLf &
"  list of other providers.  Most of these require a subscription, so are not free." & vbCrLf & vbCrLf &
"  Providers other than those which are included can be added by the user," & vbCrLf & vbCrLf &
"  The user can select the date range for the displayed data, from a few days, to years." & vbCrLf &
"  this is limited only by the range of data supplied by the data provider." & vbCrLf & vbCrLf &
"  Using Stock Market Analyzer." & vbCrLf & vbCrLf &
"  SMA requires no setting up, just install the program and start checking  trends for some" & vbCrLf &
" common companies." & vbCrLf & vbCrLf &
"  If you want to check the companies in your portfolio you must add them to the list of companies." & vbCrLf & vbCrLf &
"  To do this, Click 'Settings' on the top menu, and select 'Add Companies'" & vbCrLf &
"  This will display the Add Companies form." & vbCrLf &
"  there are two items to enter." & vbCrLf &
"     The Company name:  eg 'APPLE' and" & vbCrLf &
"     The Company Stock market code: eg 'AAPL.us'" & vbCrLf &
"  The company name is not important, but obviously it should be meaningfull." & vbCrLf &
"  The company code must be correct,  however the case is not significant." & vbCrLf & vbCrLf &
"  Once you have entered the name and code, and clicked 'Add' the entries are checked," & vbCrLf &
"  to ensure the code is correct.  If it is, the company  is added to the companies list." & vbCrLf & vbCrLf &
" When you exit the program by using the EXIT button on the top menu, the program state is saved." & vbCrLf &
"  In this case when you reload the program it will be as it was the last time you used it." & vbCrLf &
" When you close the program by clicking the X button at the top right, the state is not saved, but the previously saved state is retained." & vbCrLf & vbCrLf &
"  For your information, here are the formulae used by each Technical Indicator." & vbCrLf & vbCrLf &
" " & vbCrLf &
"  1. SMA — Simple Moving Average" & vbCrLf &
"  'Formula:" & vbCrLf &
"  ' SMA = Sum(ClosingPrices over N periods) / N" & vbCrLf & vbCrLf &
"  2. EMA — Exponential Moving Average" & vbCrLf &
"  'Formula:" & vbCrLf &
"  ' EMA(today) = (Close(today) * K) + (EMA(yesterday) * (1 - K))" & vbCrLf &
"  ' K = 2 / (N + 1)" & vbCrLf &
"  ' N = number of periods" & vbCrLf & vbCrLf &
"  3. Bollinger Bands" & vbCrLf &
"  'Formula:" & vbCrLf &
"  ' MiddleBand = SMA(N)" & vbCrLf &
"  ' UpperBand = MiddleBand + (StdDev(N) * 2)" & vbCrLf &
"  ' LowerBand = MiddleBand - (StdDev(N) * 2)" & vbCrLf &
"  ' StdDev(N) = Standard deviation of closing prices over N periods" & vbCrLf & vbCrLf &
"  4. RSI — Relative Strength Index" & vbCrLf &
"  'Formula:" & vbCrLf &
"  ' 1. Calculate Average Gain and Average Loss over N periods:" & vbCrLf &
"  '    AverageGain = Sum(Gains over N periods) / N" & vbCrLf &
"  '    AverageLoss = Sum(Losses over N periods) / N" & vbCrLf &
"  '" & vbCrLf &
"  ' 2. Compute Relative Strength (RS):" & vbCrLf &
"  '    RS = AverageGain / AverageLoss" & vbCrLf &
"  '" & vbCrLf &
"  ' 3. Compute RSI:" & vbCrLf &
"  '    RSI = 100 - (100 / (1 + RS))" & vbCrLf & vbCrLf &
"  5. MACD — Moving Average Convergence Divergence" & vbCrLf &
"  'Formula:" & vbCrLf &
"  ' MACD Line = EMA(FastPeriod) - EMA(SlowPeriod)" & vbCrLf &
"  ' Signal Line = EMA(MACD Line, SignalPeriod)" & vbCrLf &
"  ' Histogram = MACD Line - Signal Line" & vbCrLf & vbCrLf &
"  6. ADX — Average Directional Index" & vbCrLf &
"  'Formula:" & vbCrLf &
"  ' DX = 100 * ABS( (+DI - -DI) / (+DI + -DI) )" & vbCrLf &
"  ' ADX = EMA(DX, N)" & vbCrLf &
"  ' +DI = 100 * EMA((High - PreviousHigh), N)" & vbCrLf &
"  ' -DI = 100 * EMA((PreviousLow - Low), N)" & vbCrLf & vbCrLf &
"  7. ROC — Rate of Change" & vbCrLf &
"  'Formula:" & vbCrLf &
"  ' ROC = ((Close(today) - Close(N periods ago)) / Close(N periods ago)) * 100" & vbCrLf & vbCrLf &
"  8. PSAR — Parabolic Stop and Reverse" & vbCrLf &
"  'Formula:" & vbCrLf &
"  ' PSAR(new) = PSAR(previous) + AF * (EP - PSAR(previous))" & vbCrLf &
"  '" & vbCrLf &
"  ' Where:" & vbCrLf &
"  '  AF = Acceleration Factor (starts at 0.02, increases by 0.02 each period, max 0.2)" & vbCrLf &
"  '  EP = Extreme Point (highest high for uptrend, lowest low for downtrend)" & vbCrLf &
"  '" & vbCrLf &
"  ' Trend Reversal:" & vbCrLf &
"  '  - If price crosses PSAR, trend reverses" & vbCrLf &
"  '  - Reset PSAR to last EP and AF to starting value" & vbCrLf & vbCrLf &
"  9. CCI — Commodity Channel Index" & vbCrLf &
"  'Formula:" & vbCrLf &
"  ' CCI = (TypicalPrice – SMA(TypicalPrice)) / (0.015 * MeanDeviation)" & vbCrLf &
"  ' TypicalPrice = (High + Low + Close) / 3" & vbCrLf &
"  ' MeanDeviation = Average of |TypicalPrice - SMA(TypicalPrice)|" & vbCrLf & vbCrLf &
"  10. OBV — On Balance Volume" & vbCrLf &
"  'Formula:" & vbCrLf &
"  ' If Close(today) > Close(yesterday): OBV = OBV(previous) + Volume(today)" & vbCrLf &
"  ' If Close(today) < Close(yesterday): OBV = OBV(previous) - Volume(today)" & vbCrLf &
"  ' If Close(today) = Close(yesterday): OBV = OBV(previous)" & vbCrLf & vbCrLf &
"  11. ATR — Average True Range" & vbCrLf &
"  'Formula:" & vbCrLf &
"  ' TrueRange = Max(High - Low, ABS(High - Close(previous)), ABS(Low - Close(previous)))" & vbCrLf &
"  ' ATR = SMA(TrueRange, N periods)" & vbCrLf & vbCrLf &
"  12. Pivot Points (PP)" & vbCrLf &
"  'Formula:" & vbCrLf &
"  ' PP = (High + Low + Close) / 3" & vbCrLf &
"  ' Resistance1 = (2 * PP) - Low" & vbCrLf &
"  ' Support1 = (2 * PP) - High" & vbCrLf &
"  ' Resistance2 = PP + (High - Low)" & vbCrLf &
"  ' Support2 = PP - (High - Low)" & vbCrLf & vbCrLf &
"  13. Stochastic Oscillator (SO)" & vbCrLf &
"   'Purpose: Measures momentum(overbought / oversold)." & vbCrLf &
"   'Formula:" & vbCrLf &
"   ' %K = (Close – LowestLow) / (HighestHigh – LowestLow) * 100 %D = SMA(%K, 3)" & vbCrLf & vbCrLf &
"   14.  Moving Average Convergence Divergence. (MACD)" & vbCrLf & vbCrLf &
"   'Purpose: Measures momentum And trend direction." & vbCrLf &
"   'Formula:MACD = EMA(12) – EMA(26)" & vbCrLf &
"   'Signal = EMA(9) of MACD" & vbCrLf &
"   'Histogram = MACD – Signal" & vbCrLf &
" "

    End Function
    ''' <summary>
    ''' Several pieces are joined without vbCrLf, such as the first three sentences and "at least"
    ''' with "Minimum". These pieces display as one line, and the trailing space in each piece keeps
    ''' the words apart.
    ''' </summary>
    Public Shared Function TradingStrategies()
        ' Worked figures in the text: 1–2% of a $100,000 portfolio is $1,000–$2,000. A buy at $20
        ' with a stop at $18.80 loses $1.20, which is 6%. A 50% drop turns 100 into 50, which then
        ' needs a gain of 50, or 100% of the new value, to recover. Names with parentheses such as
        ' SMA30() and MACD() sit inside the string, so they are shown as typed and call nothing.
        Return "  A commonly accepted conservative share-trading policy Is built around " &
                  "capital preservation first, profits second. " &
                  "The goal Is steady long-term growth while avoiding large drawdowns." & vbCrLf & vbCrLf &
                  "Here 's a widely used Conservative Share Trading Policy." & vbCrLf & vbCrLf &
                  "1. Trade Only Quality Companies" & vbCrLf & vbCrLf &
                  "Focus on:" & vbCrLf &
                  "Large-cap, established businesses" & vbCrLf &
                  "Consistent earnings" & vbCrLf &
                  "Strong balance sheets" & vbCrLf &
                  "Positive cash flow" & vbCrLf &
                  "Reasonable debt" & vbCrLf & vbCrLf &
                  "Examples in Australia might include companies in the ASX 20–50 rather than speculative microcaps." & vbCrLf & vbCrLf &
                  "2. Never Risk Too Much on One Trade" & vbCrLf & vbCrLf &
                  "A Common rule:" & vbCrLf &
                  "Risk no more than 1–2% of total portfolio value per trade." & vbCrLf & vbCrLf &
                  "Example:" & vbCrLf &
                  "Portfolio = $100,000" & vbCrLf &
                  "Maximum risk per trade = $1,000–$2,000" & vbCrLf &
                  "This prevents one bad trade from causing serious damage." & vbCrLf & vbCrLf &
                  "3. Always Use Stop Losses" & vbCrLf & vbCrLf &
                  "Conservative traders define the exit before entering." & vbCrLf & vbCrLf &
                  "Typical methods:" & vbCrLf &
                  "Fixed percentage stop (e.g. 5–8%)" & vbCrLf &
                  "Technical stop below support/SMA" & vbCrLf &
                  "ATR volatility stop" & vbCrLf & vbCrLf &
                  "Example:" & vbCrLf &
                  "BUY at $20" & vbCrLf &
                  "Stop at $18.80" & vbCrLf &
                  "Maximum loss = 6%" & vbCrLf & vbCrLf &
                  "4. Avoid Overtrading" & vbCrLf & vbCrLf &
                  "Conservative policies usually prefer:" & vbCrLf &
                  "Fewer high quality trades" & vbCrLf &
                  "Longer holding periods" & vbCrLf &
                  "Confirmation before entry" & vbCrLf & vbCrLf &
                  "This reduces:" & vbCrLf &
                  "Emotional trading" & vbCrLf &
                  "Brokerage costs" & vbCrLf &
                  "False signals" & vbCrLf & vbCrLf &
                  "5. Diversify" & vbCrLf & vbCrLf &
                  "Avoid concentrating capital into one stock Or sector." & vbCrLf &
                  "Typical guideline" & vbCrLf &
                  "No more than 10–15% in a single company" & vbCrLf &
                  "Spread across industries" & vbCrLf & vbCrLf &
                  "6. Trade With the Trend" & vbCrLf & vbCrLf &
                  "A classic conservative rule" & vbCrLf &
                  "Only BUY when the long-term trend Is upward." & vbCrLf &
                  "Often measured using" & vbCrLf &
                  "50-day SMA above 200-day SMA" & vbCrLf &
                  "Price above 200-day moving average" & vbCrLf &
                  "Higher highs And higher lows" & vbCrLf & vbCrLf &
                  "7. Preserve Cash During Weak Markets" & vbCrLf & vbCrLf &
                  "Conservative traders do Not feel compelled to always be invested." & vbCrLf &
                  "Many reduce exposure when:" & vbCrLf &
                  "Major indexes fall below long-term averages" & vbCrLf &
                  "Volatility spikes" & vbCrLf &
                  "ADX weakens while downside momentum increases" & vbCrLf &
                  "Holding cash is considered a position." & vbCrLf & vbCrLf &
                  "8. Use Confirmation Indicators:" & vbCrLf & vbCrLf &
                  "Avoid entering on a single signal." & vbCrLf &
                  "Typical conservative combination:" & vbCrLf &
                  "Trend confirmation(SMA)" & vbCrLf &
                  "Momentum confirmation(MACD() / RSI())" & vbCrLf &
                  "Strength confirmation(ADX)" & vbCrLf &
                  "Volume confirmation(OBV() / Volume)" & vbCrLf & vbCrLf &
                  "9. Keep a Trading Journal" & vbCrLf & vbCrLf &
                  "Track:" & vbCrLf &
                  "Entry reason" & vbCrLf &
                  "Exit reason" & vbCrLf &
                  "Risk/reward" & vbCrLf &
                  "Emotional state" & vbCrLf &
                  "Indicator conditions" & vbCrLf &
                  "This Is one of the biggest separators between disciplined And emotional traders." & vbCrLf & vbCrLf &
                  "10. Prioritize Risk/Reward" & vbCrLf & vbCrLf &
                  "Many conservative traders require at least " &
                  "Minimum 1:2 risk/reward ratio" & vbCrLf & vbCrLf &
                  "Example:   Risking $1 To potentially make $2+" & vbCrLf & vbCrLf &
                  "This allows profitability even with modest win rates." & vbCrLf & vbCrLf &
                  "Example Conservative Entry Model:" & vbCrLf &
                  "A very traditional conservative long-entry setup might be" & vbCrLf & vbCrLf &
                  "BUY only when" & vbCrLf &
                  "Price > SMA30()" & vbCrLf &
                  "SMA7 > SMA20() > SMA30()" & vbCrLf &
                  "ADX > 20" & vbCrLf &
                  "MACD crosses positive" & vbCrLf &
                  "Volume above average" & vbCrLf &
                  "Exit when" & vbCrLf &
                  "SMA7 crosses below SMA20" & vbCrLf &
                  "ADX weakens significantly" & vbCrLf &
                  "Stop loss triggered" & vbCrLf & vbCrLf &
                  "The Most Important Conservative Rule" & vbCrLf & vbCrLf &
                  "SURVIVE FIRST." & vbCrLf & vbCrLf &
                  "Most successful long-term traders are Not the ones " &
                  "who make the biggest gains" & vbCrLf &
                  "they are the ones who avoid catastrophic losses." & vbCrLf & vbCrLf &
                  "A portfolio that drops 50% must gain 100% just to recover." & vbCrLf & vbCrLf &
                  "Some well known conservative investing/trading philosophies come from:" & vbCrLf &
                  "Warren Buffett:     capital preservation And quality businesses" & vbCrLf &
                  "Benjamin Graham:    margin of safety" & vbCrLf &
                  "William O'Neil:     trend + earnings + volume confirmation" & vbCrLf
    End Function
    ''' <summary>
    ''' Returns a String of length zero; it is the only function here whose text contains no
    ''' characters.
    ''' </summary>
    Public Shared Function Blank2()
        Return ""
    End Function

#End Region

End Class
