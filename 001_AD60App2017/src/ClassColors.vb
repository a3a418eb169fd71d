''' <summary>
''' Zentraler Zugriff auf alle verwendeten Farben in der Anwendung
''' </summary>
Public Class ClassColors

    ''' <summary>
    ''' Base palette: each value is parsed once per instance by ColorTranslator.FromHtml from a
    ''' #RRGGBB string. These six fields must stay above every role field below, because VB runs
    ''' instance field initializers in textual order; a role field declared above them would copy a
    ''' palette field that is not set yet and end up as Color.Empty.
    ''' </summary>
    Dim col_Schwarz As Color = ColorTranslator.FromHtml("#000000")
    ''' <summary>
    ''' col_Grün seeds the menu, left panel, caption font, IcoColHoch, the active bar, the text box
    ''' font, the next button, series1Col and sektor4Col.
    ''' </summary>
    Dim col_Grün As Color = ColorTranslator.FromHtml("#086543")
    Dim col_Weiß As Color = ColorTranslator.FromHtml("#ffffff")
    Dim col_Signalrot As Color = ColorTranslator.FromHtml("#e50046")
    Dim col_Silbergrau As Color = ColorTranslator.FromHtml("#b2b2b2")
    Dim col_Hellgrün As Color = ColorTranslator.FromHtml("#b7d7cd")

#Region "Form"
    ''' <summary>
    ''' Each role field copies its palette value when the object is constructed. Color is a
    ''' structure, so the copy is by value: reassigning a palette field afterwards changes no role
    ''' field, and each setter changes only its own role on this instance.
    ''' </summary>
    Dim _FormBgCol As Color = col_Schwarz
    ''' <summary>
    ''' Like every property in this class, a plain pass-through with no validation: any Color,
    ''' including Color.Empty, is stored and returned as given. FormBgCol starts as col_Schwarz
    ''' while FormPanelMainCol starts as col_Weiß.
    ''' </summary>
    Public Property FormBgCol As Color
        Get
            Return Me._FormBgCol
        End Get
        Set(value As Color)
            Me._FormBgCol = value
        End Set
    End Property
    Dim _FormMenueCol As Color = col_Grün
    Public Property FormMenueCol As Color
        Get
            Return Me._FormMenueCol
        End Get
        Set(value As Color)
            Me._FormMenueCol = value
        End Set
    End Property
    Dim _FormPanelLeftCol As Color = col_Grün
    Public Property FormPanelLeftCol As Color
        Get
            Return Me._FormPanelLeftCol
        End Get
        Set(value As Color)
            Me._FormPanelLeftCol = value
        End Set
    End Property
    Dim _FormPanelMainCol As Color = col_Weiß
    Public Property FormPanelMainCol As Color
        Get
            Return Me._FormPanelMainCol
        End Get
        Set(value As Color)
            Me._FormPanelMainCol = value
        End Set
    End Property
#End Region

#Region "Font"
    Dim _FontButtonCol As Color = col_Weiß
    Public Property FontButtonCol As Color
        Get
            Return Me._FontButtonCol
        End Get
        Set(value As Color)
            Me._FontButtonCol = value
        End Set
    End Property
    Dim _FontCaptionCol As Color = col_Grün
    Public Property FontCaptionCol As Color
        Get
            Return Me._FontCaptionCol
        End Get
        Set(value As Color)
            Me._FontCaptionCol = value
        End Set
    End Property
    Dim _FontValueCol As Color = col_Schwarz
    Public Property FontValueCol As Color
        Get
            Return Me._FontValueCol
        End Get
        Set(value As Color)
            Me._FontValueCol = value
        End Set
    End Property
    ''' <summary>
    ''' Sub-captions start as col_Silbergrau, the same value as ButtonBgColBack and all chart grid,
    ''' axis and label colors.
    ''' </summary>
    Dim _FontCaptionSubCol As Color = col_Silbergrau
    Public Property FontCaptionSubCol As Color
        Get
            Return Me._FontCaptionSubCol
        End Get
        Set(value As Color)
            Me._FontCaptionSubCol = value
        End Set
    End Property
#End Region

#Region "Ico"
    ''' <summary>
    ''' The three icon colors each start with a different palette value (IcoColHoch col_Grün,
    ''' IcoColMitte col_Schwarz, IcoColRunter col_Signalrot), so the three can be told apart by
    ''' default; setting two of them equal removes that.
    ''' </summary>
    Dim _IcoColHoch As Color = col_Grün
    Public Property IcoColHoch As Color
        Get
            Return Me._IcoColHoch
        End Get
        Set(value As Color)
            Me._IcoColHoch = value
        End Set
    End Property
    Dim _IcoColMitte As Color = col_Schwarz
    Public Property IcoColMitte As Color
        Get
            Return Me._IcoColMitte
        End Get
        Set(value As Color)
            Me._IcoColMitte = value
        End Set
    End Property
    Dim _IcoColRunter As Color = col_Signalrot
    Public Property IcoColRunter As Color
        Get
            Return Me._IcoColRunter
        End Get
        Set(value As Color)
            Me._IcoColRunter = value
        End Set
    End Property
#End Region

#Region "Bars / Panel for Position Menu Mess-Ablauf "
    ''' <summary>
    ''' Vordergrundfarbe Menüpunkt
    ''' </summary>
    Dim _BarActiveCol As Color = col_Grün
    ''' <summary>
    ''' BarActiveCol (col_Grün) and BarInActiveCol (col_Hellgrün) are the only two values this class
    ''' supplies to separate active from inactive entries; assigning the same color to both leaves
    ''' no difference.
    ''' </summary>
    Public Property BarActiveCol As Color
        Get
            Return Me._BarActiveCol
        End Get
        Set(value As Color)
            Me._BarActiveCol = value
        End Set
    End Property
    ''' <summary>
    ''' Vordergrundfarbe inaktive Punkte
    ''' </summary>
    Dim _BarInActiveCol As Color = col_Hellgrün
    Public Property BarInActiveCol As Color
        Get
            Return Me._BarInActiveCol
        End Get
        Set(value As Color)
            Me._BarInActiveCol = value
        End Set
    End Property
#End Region

#Region "Controls"
    ''' <summary>
    ''' The text box background starts as col_Hellgrün with its font as col_Grün; StatusFontCol and
    ''' BarInActiveCol also start as col_Hellgrün.
    ''' </summary>
    Dim _txtBoxBgCol As Color = col_Hellgrün
    Public Property txtBoxBgCol As Color
        Get
            Return Me._txtBoxBgCol
        End Get
        Set(value As Color)
            Me._txtBoxBgCol = value
        End Set
    End Property
    Dim _txtBoxFontCol As Color = col_Grün
    Public Property txtBoxFontCol As Color
        Get
            Return Me._txtBoxFontCol
        End Get
        Set(value As Color)
            Me._txtBoxFontCol = value
        End Set
    End Property
    ''' <summary>
    ''' Button pairs: the next button has a col_Grün background with col_Weiß text, the back button
    ''' a col_Silbergrau background with col_Schwarz text. Each property is set on its own, so
    ''' changing a background never adjusts the matching text color.
    ''' </summary>
    Dim _ButtonBgColNext As Color = col_Grün
    Public Property ButtonBgColNext As Color
        Get
            Return Me._ButtonBgColNext
        End Get
        Set(value As Color)
            Me._ButtonBgColNext = value
        End Set
    End Property
    Dim _ButtonTextColNext As Color = col_Weiß
    Public Property ButtonTextColNext As Color
        Get
            Return Me._ButtonTextColNext
        End Get
        Set(value As Color)
            Me._ButtonTextColNext = value
        End Set
    End Property
    Dim _ButtonBgColBack As Color = col_Silbergrau
    Public Property ButtonBgColBack As Color
        Get
            Return Me._ButtonBgColBack
        End Get
        Set(value As Color)
            Me._ButtonBgColBack = value
        End Set
    End Property
    Dim _ButtonTextColBack As Color = col_Schwarz
    Public Property ButtonTextColBack As Color
        Get
            Return Me._ButtonTextColBack
        End Get
        Set(value As Color)
            Me._ButtonTextColBack = value
        End Set
    End Property
#End Region

#Region "STATUS"
    Dim _StatusFontCol As Color = col_Hellgrün
    Public Property StatusFontCol As Color
        Get
            Return Me._StatusFontCol
        End Get
        Set(value As Color)
            Me._StatusFontCol = value
        End Set
    End Property
#End Region
#Region "CHARTS"
    ''' <summary>
    ''' chartBG and chartAreaBG both start as col_Weiß, while the grid lines, axis line, value
    ''' labels and title captions all start as col_Silbergrau.
    ''' </summary>
    Dim _chartBG As Color = col_Weiß
    Public Property chartBG As Color
        Get
            Return Me._chartBG
        End Get
        Set(value As Color)
            Me._chartBG = value
        End Set
    End Property
    Dim _chartAreaBG As Color = col_Weiß
    Public Property chartAreaBG As Color
        Get
            Return Me._chartAreaBG
        End Get
        Set(value As Color)
            Me._chartAreaBG = value
        End Set
    End Property
    ''' <summary>
    ''' The X, Y and Y2 grid colors are separate properties with the same default, so each axis grid
    ''' can be recolored without affecting the others.
    ''' </summary>
    Dim _colMajorGridX As Color = col_Silbergrau
    Public Property colMajorGridX As Color
        Get
            Return Me._colMajorGridX
        End Get
        Set(value As Color)
            Me._colMajorGridX = value
        End Set
    End Property
    Dim _colMajorGridY As Color = col_Silbergrau
    Public Property colMajorGridY As Color
        Get
            Return Me._colMajorGridY
        End Get
        Set(value As Color)
            Me._colMajorGridY = value
        End Set
    End Property
    Dim _colMajorGridY2 As Color = col_Silbergrau
    Public Property colMajorGridY2 As Color
        Get
            Return Me._colMajorGridY2
        End Get
        Set(value As Color)
            Me._colMajorGridY2 = value
        End Set
    End Property

    Dim _colAxisLine As Color = col_Silbergrau
    Public Property colAxisLine As Color
        Get
            Return Me._colAxisLine
        End Get
        Set(value As Color)
            Me._colAxisLine = value
        End Set
    End Property
    Dim _colChartValueLabels As Color = col_Silbergrau
    Public Property colChartValueLabels As Color
        Get
            Return Me._colChartValueLabels
        End Get
        Set(value As Color)
            Me._colChartValueLabels = value
        End Set
    End Property
    Dim _colChartTitelCaptions As Color = col_Silbergrau
    Public Property colChartTitelCaptions As Color
        Get
            Return Me._colChartTitelCaptions
        End Get
        Set(value As Color)
            Me._colChartTitelCaptions = value
        End Set
    End Property

    Dim _series1Col As Color = col_Grün
    Public Property series1Col As Color
        Get
            Return Me._series1Col
        End Get
        Set(value As Color)
            Me._series1Col = value
        End Set
    End Property
    Dim _series2Col As Color = col_Signalrot
    Public Property series2Col As Color
        Get
            Return Me._series2Col
        End Get
        Set(value As Color)
            Me._series2Col = value
        End Set
    End Property
    ''' <summary>
    ''' series1bCol, seriesMahCol, seriesWhCol and seriesRiCol all start as col_Hellgrün, so those
    ''' series share one color until a caller assigns different values; series1Col, series2Col and
    ''' seriesAVGUCol each start with a different palette value.
    ''' </summary>
    Dim _series1bCol As Color = col_Hellgrün
    Public Property series1bCol As Color
        Get
            Return Me._series1bCol
        End Get
        Set(value As Color)
            Me._series1bCol = value
        End Set
    End Property
    Dim _seriesMahCol As Color = col_Hellgrün
    Public Property seriesMahCol As Color
        Get
            Return Me._seriesMahCol
        End Get
        Set(value As Color)
            Me._seriesMahCol = value
        End Set
    End Property
    Dim _seriesAVGUCol As Color = col_Schwarz
    Public Property seriesAVGUCol As Color
        Get
            Return Me._seriesAVGUCol
        End Get
        Set(value As Color)
            Me._seriesAVGUCol = value
        End Set
    End Property
    Dim _seriesWhCol As Color = col_Hellgrün
    Public Property seriesWhCol As Color
        Get
            Return Me._seriesWhCol
        End Get
        Set(value As Color)
            Me._seriesWhCol = value
        End Set
    End Property
    Dim _seriesRiCol As Color = col_Hellgrün
    Public Property seriesRiCol As Color
        Get
            Return Me._seriesRiCol
        End Get
        Set(value As Color)
            Me._seriesRiCol = value
        End Set
    End Property


    ''' <summary>
    ''' The four sector colors each start with a different palette value, from col_Signalrot for
    ''' sektor1Col to col_Grün for sektor4Col. They match Mess_Sektor1U to Mess_Sektor4U in
    ''' ClassData by number only; nothing in either class links them.
    ''' </summary>
    Dim _sektor1Col As Color = col_Signalrot
    Public Property sektor1Col As Color
        Get
            Return Me._sektor1Col
        End Get
        Set(value As Color)
            Me._sektor1Col = value
        End Set
    End Property
    Dim _sektor2Col As Color = col_Silbergrau
    Public Property sektor2Col As Color
        Get
            Return Me._sektor2Col
        End Get
        Set(value As Color)
            Me._sektor2Col = value
        End Set
    End Property
    Dim _sektor3Col As Color = col_Hellgrün
    Public Property sektor3Col As Color
        Get
            Return Me._sektor3Col
        End Get
        Set(value As Color)
            Me._sektor3Col = value
        End Set
    End Property
    Dim _sektor4Col As Color = col_Grün
    Public Property sektor4Col As Color
        Get
            Return Me._sektor4Col
        End Get
        Set(value As Color)
            Me._sektor4Col = value
        End Set
    End Property
#End Region


End Class
