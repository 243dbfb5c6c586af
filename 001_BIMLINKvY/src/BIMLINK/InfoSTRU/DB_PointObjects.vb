Option Explicit On

Namespace BIMLINK.InfoSTRU

     Public Structure Info_Point
        Public Property Name As String
        ''
        Public Property X As Double
        Public Property Y As Double
        Public Property Z As Double
        ''
        Public Sub New(ByVal Coords() As Double)
            X = Coords(0)
            Y = Coords(1)
            Z = Coords(2)
        End Sub
        ''
        ''' <summary>
        ''' Funcion que verifica si 2 puntos con las mismas coordenadas y X,Y iguales y Cota diferente.
        ''' Serian nodos de una columna
        ''' </summary>
        ''' <param name="P2"></param>
        ''' <returns></returns>
        Public Function IsColumnPointTo(ByVal P2 As Info_Point) As Boolean
            Dim Resp As Boolean = False
            ' Double.Equals compares exactly, with no tolerance, so 3.0 and 3.0000001 differ.
            ' Unlike =, it treats two NaN values as equal.
            Dim IsEqualX As Boolean = Me.X.Equals(P2.X)
            Dim IsEqualY As Boolean = Me.Y.Equals(P2.Y)
            Dim IsEqualZ As Boolean = Me.Z.Equals(P2.Z)
            ' Example: (0,0,0) and (0,0,3) give True. Two identical points give False.
            If IsEqualX.Equals(True) And IsEqualY.Equals(True) And IsEqualZ.Equals(False) Then Resp = True
            Return Resp
        End Function
        ''
        ''' <summary>
        ''' Funcion que verifica si 2 puntos con las mismas coordenadas Z y lejanos en coordenadas X,Y.
        ''' Seria nodo de una Viga
        ''' </summary>
        ''' <param name="P2"></param>
        ''' <returns></returns>
        Public Function IsBeamPointTo(ByVal P2 As Info_Point) As Boolean
            Dim Resp As Boolean = False
            Dim IsEqualX As Boolean = Me.X.Equals(P2.X)
            Dim IsEqualY As Boolean = Me.Y.Equals(P2.Y)
            Dim IsEqualZ As Boolean = Me.Z.Equals(P2.Z)
            ' Z must match and at least one of X or Y must differ, so two identical points give False.
            If IsEqualZ.Equals(True) And (IsEqualX.Equals(False) Or IsEqualY.Equals(False)) Then Resp = True
            Return Resp
        End Function
        ''
        Public Function IsBracePointTo(ByVal P2 As Info_Point) As Boolean
            Dim Resp As Boolean = False
            Dim IsBeamPoint As Boolean = Me.IsBeamPointTo(P2)
            Dim IsColumnPoint As Boolean = Me.IsColumnPointTo(P2)
            Dim IsEqualZ As Boolean = Me.Z.Equals(P2.Z)
            ' A differing Z already rules out a beam, so this is True when Z and at least one of X
            ' or Y differ, e.g. (0,0,0) and (4,0,3).
            If IsEqualZ.Equals(False) And IsBeamPoint.Equals(False) And IsColumnPoint.Equals(False) Then Resp = True
            Return Resp
        End Function
    End Structure


    ''' <summary>
    ''' Nothing ties NumberNames to the array lengths, so check both before indexing.
    ''' </summary>
    Public Structure Info_DB_PointObjects
        Public Property NumberNames As Integer
        Public Property MyName As String()
        Public Property X As Double()
        Public Property Y As Double()
        Public Property Z As Double()
    End Structure
End Namespace
