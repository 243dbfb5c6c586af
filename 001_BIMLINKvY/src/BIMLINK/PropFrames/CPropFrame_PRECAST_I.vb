Imports System
Imports System.Collections.Generic
Imports SAP2000v1

Namespace BIMLINK.PropFrames
    Public Class cPropFrame_PRECAST_I
        Inherits CDynamicNamesPropFrame_Base

        Public Property tw As Double
        Public Property t2b As Double
        Public Property tf As Double
        Public Property tfb As Double
        Public Property b As Double
        Public Property c As Double
        Public Property d As Double
        Public Property e1 As Double
        Public Property f As Double
        Public Property g As Double
        Public Property bw As Double
        Public Property hh As Double
        Public Property ch As Double
        Public Property BBB As Double()
        Public Property TTT As Double()
        Public Property DDD As Double()
        ''' <summary>
        ''' Each key must be present or the indexer throws KeyNotFoundException, and any fields
        ''' assigned before that point stay changed. The catalog key "h" is stored in hh.
        ''' </summary>
        Public Sub TranslateParameters(parameters As SortedDictionary(Of String, Tekla.Structures.Catalogs.ProfileItemParameter))
            Me.b = parameters("b").Value
            Me.c = parameters("c").Value
            Me.d = parameters("d").Value
            Me.e1 = parameters("e1").Value
            Me.f = parameters("f").Value
            Me.g = parameters("g").Value
            Me.bw = parameters("bw").Value
            Me.hh = parameters("h").Value
            Me.ch = parameters("ch").Value
        End Sub

        ''' <summary>
        ''' For example, g = 0.6, f = 0.1 and e1 = 0.05 give a top flange 0.6 wide and 0.15 thick.
        ''' </summary>
        Public Function Set_PropFrame(csimodel As ETABSv1.cSapModel) As Integer
            ' ETABS receives a plain I-section: top flange g wide and f + e1 thick,
            ' bottom flange b wide and c + d thick, web bw.
            Dim myRet = csimodel.PropFrame.SetISection(Me.ProfileName, Me.ProfileMat, Me.hh, Me.g, Me.f + Me.e1, Me.bw, Me.b, Me.c + Me.d, 135, "I PRECAST CONCRETE SECTION", "")
            Return myRet
        End Function
        ''' <summary>
        ''' The section is written, then read back into FileName, BBB, DDD, TTT, ch, Color, Notes
        ''' and GUID, then written again. The second write uses ch as it was read back, and only
        ''' that last call's return code is returned.
        ''' </summary>
        Public Function Set_PropFrame(csimodel As SAP2000v1.cSapModel) As Integer
            Dim myRet = -1

            ' The widths go in as {g, b, 0, 0}, the depths as {hh, e1, f, 0, c, d, 0} and the web
            ' thicknesses as {bw, bw}. GetDynamicName relies on these same positions.
            myRet = csimodel.PropFrame.SetPrecastI_1(Me.ProfileName, Me.ProfileMat, {Me.g, Me.b, 0, 0}, {Me.hh, Me.e1, Me.f, 0, Me.c, Me.d, 0}, {Me.bw, Me.bw}, Me.ch, 25, Me.ProfileName, "")

            myRet = csimodel.PropFrame.GetPrecastI_1(Me.ProfileName, Me.FileName, Me.ProfileMat, Me.BBB, Me.DDD, Me.TTT, Me.ch, Me.Color, Me.Notes, Me.GUID)

            myRet = csimodel.PropFrame.SetPrecastI_1(Me.ProfileName, Me.ProfileMat, {Me.g, Me.b, 0, 0}, {Me.hh, Me.e1, Me.f, 0, Me.c, Me.d, 0}, {Me.bw, Me.bw}, Me.ch, 25, Me.ProfileName, "")

            Return myRet
        End Function
        Public Function Set_PropFrame(csimodel As CSiBridge1.cSapModel) As Integer
            Dim myRet = csimodel.PropFrame.SetPrecastI_1(Me.ProfileName, Me.ProfileMat, {Me.g, Me.b, 0, 0}, {Me.hh, Me.e1, Me.f, 0, Me.c, Me.d, 0}, {Me.bw, Me.bw}, Me.ch, 25, Me.ProfileName, "")

            Return myRet
        End Function

        ''' <summary>
        ''' ETABS fills T3, T2, tf, tw, t2b and tfb by reference; these are the fields
        ''' GetDynamicName(Boolean) reads.
        ''' </summary>
        Public Function Get_PropFrame(csimodel As ETABSv1.cSapModel) As Integer
            Dim myRet = csimodel.PropFrame.GetISection(Me.ProfileName, Me.FileName, Me.ProfileMat, Me.T3, Me.T2, Me.tf, Me.tw, Me.t2b, Me.tfb, Me.Color, Me.Notes, Me.GUID)

            Return myRet
        End Function
        ''' <summary>
        ''' The returned arrays replace any BBB, DDD and TTT already held.
        ''' </summary>
        Public Function Get_PropFrame(csimodel As SAP2000v1.cSapModel) As Integer
            Dim myRet = csimodel.PropFrame.GetPrecastI_1(Me.ProfileName, Me.FileName, Me.ProfileMat, Me.BBB, Me.DDD, Me.TTT, Me.ch, Me.Color, Me.Notes, Me.GUID)

            Return myRet
        End Function
        Public Function Get_PropFrame(csimodel As CSiBridge1.cSapModel) As Integer
            Dim myRet = csimodel.PropFrame.GetPrecastI_1(Me.ProfileName, Me.FileName, Me.ProfileMat, Me.BBB, Me.DDD, Me.TTT, Me.ch, Me.Color, Me.Notes, Me.GUID)

            Return myRet
        End Function
        Public Function Get_PropFrame(csimodel As CSiAPIv1.cSapModel) As Integer
            Dim myRet = csimodel.PropFrame.GetPrecastI_1(Me.ProfileName, Me.FileName, Me.ProfileMat, Me.BBB, Me.DDD, Me.TTT, Me.ch, Me.Color, Me.Notes, Me.GUID)

            Return myRet
        End Function
        Public Function GetDynamicName() As String
            ' Using the positions Set_PropFrame writes, the arguments are b, c, d, e1, f, g, bw
            ' and hh. If BBB, DDD and TTT were never filled, the indexing throws.
            Return String.Format(NAME_DYNAMIC_CONCRETE_PRECAST_I, BBB(1), DDD(4), DDD(5), DDD(1), DDD(2), BBB(0), TTT(0), DDD(0))
        End Function
        Public Function GetDynamicName(FromEtabs As Boolean) As String
            ' The bottom-flange thickness tfb and top-flange thickness tf are each split in half,
            ' because Set_PropFrame for ETABS stored c + d and f + e1 as single values. For
            ' example, tfb = 0.3 gives 0.15 and 0.15.
            Return String.Format(NAME_DYNAMIC_CONCRETE_PRECAST_I, t2b, tfb * 0.5, tfb * 0.5, tf * 0.5, tf * 0.5, T2, tw, T3)
        End Function
    End Class
End Namespace
