Namespace BIMLINK.InfoSTRU
''' <summary>
''' Infomacion de los gridlines para las estructuras que por negarse a seguir el ejemplo del sol son desviadas y se deben tratar de manera particular
''' </summary>
Public Structure sInfo_GridAdvanced

    ''' <summary>
    ''' Nombre del grid
    ''' </summary>
    Public Property Name As String

    ''' <summary>
    ''' Ubicacion X del Origen
    ''' </summary>
    Public Property Xo As Double

    ''' <summary>
    ''' Ubicacion Y del Origen
    ''' </summary>
    Public Property Yo As Double

    ''' <summary>
    ''' Ubicación Z del Origen
    ''' </summary>
    Public Property Zo As Double

    ''' <summary>
    ''' Angulo de inclinacion en X del grid (girado alrededor de Y)
    ''' </summary>
    Public Property rx As Double

    ''' <summary>
    ''' Angulo de inclinacion en en Y del grid (girado alrededor de X)
    ''' </summary>
    Public Property ry As Double

    ''' <summary>
    ''' Angulo de inclinacion en Z del grid
    ''' </summary>
    Public Property RZ As Double

    ''' <summary>
    ''' Tipo de sistema de grids ["Cartesian"]
    ''' </summary>
    Public Property GridSysType() As String

    ''' <summary>
    ''' Exact, case-sensitive comparison with "Cartesian", so any other spelling returns False. A
    ''' GridSysType that was never set (Nothing) throws NullReferenceException on the Equals call.
    ''' </summary>
    Public Function IsCartesian() As Boolean
        If Me.GridSysType.Equals("Cartesian") Then Return True
        Return False
    End Function

    ''' <summary>
    ''' Estado que determina si los parametros iniciales son llenados con los valores por defecto
    ''' </summary>
    Public Property StoryRangeIsDefault() As Boolean

    ''' <summary>
    ''' Nombre del piso mas alto
    ''' </summary>
    Public Property TopStory() As String

    ''' <summary>
    ''' Nombre del piso mas bajo
    ''' </summary>
    Public Property BottomStory() As String

    ''' <summary>
    ''' Tamaño de las marcas de cabezal
    ''' </summary>
    Public Property BubbleSize() As Double

    ''' <summary>
    ''' Color de las lineas de los grids
    ''' </summary>
    Public Property GridColor() As Integer

    ''' <summary>
    ''' Numero total de gridlines ortogonales sentido X espaciadas de forma arbitraria( no es un grid rectangular)
    ''' </summary>
    Public Property NumXLines() As Integer

    ''' <summary>
    ''' Etiquetas de los grid ortogonales en X
    ''' </summary>
    Public Property GridLineIDX() As String()

    ''' <summary>
    ''' Coordenada local X de los grids ortogonales en X
    ''' </summary>
    Public Property OrdinateX() As Double()

    ''' <summary>
    ''' Estado de visibilidad de grid dado que sentido X (estado original)
    ''' </summary>
    Public Property VisibleX() As Boolean()

    ''' <summary>
    ''' Posición relativa del cabezal de cada grid en sentido X X1_bottom X2_top  | X3 Ambos
    ''' </summary>
    Public Property BubbleLocX() As String()

    ''' <summary>
    ''' Numero total de gridlines ortogonales sentido Y espaciadas de forma arbitraria ( asumimos que no es un grid rectangular, pues no hay valor rapido para ello)
    ''' </summary>
    Public Property NumYLines() As Integer

    ''' <summary>
    ''' Etiquetas de los grid ortogonales en Y
    ''' </summary>
    Public Property GridLineIDY() As String()

    ''' <summary>
    ''' Coordenada local Y de los grids ortogonales en Y
    ''' </summary>
    Public Property OrdinateY() As Double()

    ''' <summary>
    ''' Estado de visibilidad de grid dado que sentido Y (estado original)
    ''' </summary>
    Public Property VisibleY() As Boolean()

    ''' <summary>
    ''' Posición relativa del cabezal de cada grid ortogonal en sentido Y , Y1 bottom , Y2 es derecha o top segun se mire el grid ,Y3 ambos
    ''' </summary>
    Public Property BubbleLocY() As String()

    ''' <summary>
    ''' Numero total de gridlines ortogonales que tienen dirrecion Z espaciadas de forma arbitraria 
    ''' </summary>
    Public Property NumZLines() As Integer

    ''' <summary>
    ''' Etiquetas de los grid ortogonales en las direcciones Z (nombre de los pisos)
    ''' </summary>
    Public Property GridLineIDZ() As String()

    ''' <summary>
    ''' Coordenada local Z de los grids ortogonales
    ''' </summary>
    Public Property OrdinateZ() As Double()

    ''' <summary>
    ''' Estado de visibilidad de grid dado que sentido Z (estado original)
    ''' </summary>
    Public Property VisibleZ() As Boolean()

    ''' <summary>
    ''' Posición relativa del cabezal de cada grid ortogonal en sentido Z , Z1 bottom , Z2 es derecha o top segun se mire el grid ,Z3 ambos
    ''' </summary>
    Public Property BubbleLocZ() As String()

    ''' <summary>
    ''' Tipo de lineas X(-1 Tipo1 : 1-  no continua al extender 2 - si es continua )
    ''' </summary>
    Public Property LineTypeX() As String()

    ''' <summary>
    ''' Tipo de lineas Y(-1 Tipo1 : 1-  no continua al extender 2 - si es continua )
    ''' </summary>
    Public Property LineTypeY() As String()

    ''' <summary>
    ''' Tipo de lineas Z(-1 Tipo1 : 1-  no continua al extender 2 - si es continua )
    ''' </summary>
    Public Property LineTypeZ() As String()

    ''' <summary>
    ''' Colores de lineas X()
    ''' </summary>
    Public Property ColorX() As Integer()

    ''' <summary>
    ''' Colores de lineas Y()
    ''' </summary>
    Public Property ColorY() As Integer()

    ''' <summary>
    ''' Colores de lineas Z()
    ''' </summary>
    Public Property ColorZ() As Integer()

    ''' <summary>
    ''' Numero total de gridlines generales
    ''' </summary>
    Public Property NumGenLines() As Integer

    ''' <summary>
    ''' Etiquetas de los grid generales
    ''' </summary>
    Public Property GridLineIDGen() As String()

    ''' <summary>
    ''' Coordenada local1 X de los grids genereales
    ''' </summary>
    Public Property GenOrdX1() As Double()

    ''' <summary>
    ''' Coordenada local1  Y de los grids genereales
    ''' </summary>
    Public Property GenOrdY1() As Double()

    ''' <summary>
    ''' Coordenada local2 X de los grids genereales
    ''' </summary>
    Public Property GenOrdX2() As Double()
    ''' <summary>
    ''' Coordenada local2  Y de los grids genereales
    ''' </summary>
    Public Property GenOrdY2() As Double()

    ''' <summary>
    ''' Estado de visibilidad de los grids generales (estado original)
    ''' </summary>
    Public Property VisibleGen() As Boolean()

    ''' <summary>
    ''' Posición relativa del cabezal de cada grid general
    ''' </summary>
    Public Property BubbleLocGen() As String()

    ''' <summary>
    ''' These sub-records are kept alongside the flat arrays above. Nothing in this structure fills
    ''' them from those arrays.
    ''' </summary>
    Public Property infoStories As BIMLINK.InfoSTRU.sInfo_Story
    Public Property IGridRect As sInfo_GridRectangular
    Public Property IGridRad As Info_GridRadial

    ''' <summary>
    ''' The six label and coordinate lines below all come from IGridRect, not from GridLineIDX,
    ''' OrdinateX and the other arrays here. They reflect this record only once IGridRect has been
    ''' assigned, for example from ToInfoGridRectangular. The Z lines also come from IGridRect, not
    ''' from infoStories.
    ''' </summary>
    Public ReadOnly Property xxL As String
        Get
            Return Me.IGridRect.ToTekla_X_Labels()
        End Get
    End Property
    Public ReadOnly Property yyL As String
        Get
            Return Me.IGridRect.ToTekla_Y_Labels()
        End Get
    End Property

    Public ReadOnly Property zzL As String
        Get
            Return Me.IGridRect.ToTekla_Z_Labels()
        End Get
    End Property

    Public ReadOnly Property xxC As String
        Get
            Return Me.IGridRect.ToTekla_X_coord()
        End Get
    End Property
    Public ReadOnly Property yyC As String
        Get
            Return Me.IGridRect.ToTekla_Y_coord()
        End Get
    End Property

    Public ReadOnly Property zzC As String
        Get
            Return Me.IGridRect.ToTekla_Z_coord()
        End Get
    End Property

    ''' <summary>
    ''' Plan-only copy: Zo, the Z lines, rx and ry are dropped, and RZ is the only rotation kept.
    ''' The arrays are assigned, not cloned, so changing an element in the result also changes this
    ''' record.
    ''' </summary>
    Public Function ToInfoGridRectangular() As sInfo_GridRectangular
        Dim rectangular As New sInfo_GridRectangular
        rectangular.Name = Me.Name
        rectangular.Xo = Me.Xo
        rectangular.Yo = Me.Yo
        rectangular.RZ = Me.RZ
        rectangular.NumXLines = Me.NumXLines
        rectangular.NumYLines = Me.NumYLines
        rectangular.OrdinateX = Me.OrdinateX
        rectangular.OrdinateY = Me.OrdinateY
        rectangular.GridLineIDX = Me.GridLineIDX
        rectangular.GridLineIDY = Me.GridLineIDY
        Return rectangular
    End Function
    ''' <summary>
    ''' Keeps the Z origin, Z ordinates and Z labels but carries no rotation: RZ, rx and ry are left
    ''' at their defaults.
    ''' </summary>
    Public Function ToInfoGridRectangularSAP() As sInfo_GridRectangular
        Dim rectangular As New sInfo_GridRectangular
        rectangular.Name = Me.Name
        rectangular.Xo = Me.Xo
        rectangular.Yo = Me.Yo
        rectangular.Zo = Me.Zo
        rectangular.NumXLines = Me.NumXLines
        rectangular.NumYLines = Me.NumYLines
        rectangular.NumZLines = Me.NumZLines
        rectangular.OrdinateX = Me.OrdinateX
        rectangular.OrdinateY = Me.OrdinateY
        rectangular.OrdinateZ = Me.OrdinateZ
        rectangular.GridLineIDX = Me.GridLineIDX
        rectangular.GridLineIDY = Me.GridLineIDY
        rectangular.GridLineIDZ = Me.GridLineIDZ
        Return rectangular
    End Function
    ''' <summary>
    ''' The base elevation is the lowest Z ordinate, and that ordinate also stays in
    ''' StoryElevations. For example, OrdinateZ {0, 3, 6} gives BaseElevation 0 and Tekla ordinates
    ''' "0.00 0.00 3.00 6.00". Min throws InvalidOperationException on an empty OrdinateZ and
    ''' ArgumentNullException on Nothing. NumberStories is copied from NumZLines, not from the array
    ''' length, so the two must agree.
    ''' </summary>
    Public Function ToInfoStory() As sInfo_Story
        Dim historia As New sInfo_Story
        historia.NumberStories = Me.NumZLines
        historia.StoryElevations = Me.OrdinateZ
        historia.StoryNames = Me.GridLineIDZ
        historia.BaseElevation = Me.OrdinateZ.Min()
        Return historia
    End Function
End Structure
End Namespace
