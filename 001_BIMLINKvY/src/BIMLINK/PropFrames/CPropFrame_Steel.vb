' Maps steel section dimensions read from Tekla catalog profile parameters onto CSi frame
' sections, with one class per shape: pipe, tee, box, angle, channel and cold-formed lipped
' channel. Each class first fills its dimension properties through TranslateParameters from a
' dictionary keyed by parameter name. Set_PropFrame then pushes those values to an ETABS, SAP2000,
' CSiBridge or generic CSi model, while Get_PropFrame reads a named section back into the same
' properties. Name, material, depth T3, width T2 and the metadata fields are not declared in these
' classes, and ProfileName must hold the section name before Set or Get is called. GetDynamicName
' builds a section name from the current dimensions.
Imports BIMLINKvY.BIMLINK.PropFrames
Imports Tekla.Structures.Catalogs


Namespace BIMLINK.PropFrames
    ''' <summary>
    ''' Circular hollow section: T3 goes to the API as the outside diameter and Tw as the wall
    ''' thickness.
    ''' </summary>
    Public Class CPropFrame_SteelPipe_CHS

        Inherits CDynamicNamesPropFrame_Base


        ''' <summary>
        ''' Espesor de Pared
        ''' </summary>
        Property Tw As Double

        ''' <summary>
        ''' Reads keys "t" and "h". A missing key makes the SortedDictionary indexer throw
        ''' KeyNotFoundException, so the catalog profile must provide both.
        ''' </summary>
        Sub TranslateParameters(parameters As SortedDictionary(Of String, ProfileItemParameter))
            'MIE Pipes
            Tw = parameters("t").Value

            T3 = parameters("h").Value
        End Sub

        ''' <summary>
        ''' The Boolean is never read. It only selects this overload, which fills the same two
        ''' values as the one-argument version.
        ''' </summary>
        Sub TranslateParameters(parameters As SortedDictionary(Of String, ProfileItemParameter), isSquare As Boolean)
            'Solid Pipes
            Tw = parameters("t").Value
            T3 = parameters("h").Value
        End Sub


        ''' <summary>
        ''' Defines the named pipe section from T3 and Tw and returns the API status code unchanged.
        ''' The other Set overloads do the same for their own program's model type.
        ''' </summary>
        Function Set_PropFrame(csimodel As ETABSv1.cSapModel) As Integer
            Return csimodel.PropFrame.SetPipe(ProfileName, ProfileMat, T3, Tw)
        End Function
        Function Set_PropFrame(csimodel As SAP2000v1.cSapModel) As Integer
            Return csimodel.PropFrame.SetPipe(ProfileName, ProfileMat, T3, Tw)
        End Function
        Function Set_PropFrame(csimodel As CSiBridge1.cSapModel) As Integer
            Return csimodel.PropFrame.SetPipe(ProfileName, ProfileMat, T3, Tw)
        End Function
        Function Set_PropFrame(csimodel As CSiAPIv1.cSapModel) As Integer
            Return csimodel.PropFrame.SetPipe(ProfileName, ProfileMat, T3, Tw)
        End Function


        ''' <summary>
        ''' Looks up ProfileName and fills the file name, material, diameter, thickness, color,
        ''' notes and GUID. Because properties are passed to ByRef arguments, Visual Basic writes
        ''' the results back into them after the call returns.
        ''' </summary>
        Function Get_PropFrame(ByVal csimodel As ETABSv1.cSapModel) As Integer
            Return csimodel.PropFrame.GetPipe(ProfileName, FileName, ProfileMat, T3, Tw, Color, Notes, GUID)
        End Function
        Function Get_PropFrame(csimodel As SAP2000v1.cSapModel) As Integer
            Return csimodel.PropFrame.GetPipe(ProfileName, FileName, ProfileMat, T3, Tw, Color, Notes, GUID)
        End Function
        Function Get_PropFrame(csimodel As CSiBridge1.cSapModel) As Integer
            Return csimodel.PropFrame.GetPipe(ProfileName, FileName, ProfileMat, T3, Tw, Color, Notes, GUID)
        End Function

        Function Get_PropFrame(ByVal csimodel As CSiAPIv1.cSapModel) As Integer
            Return csimodel.PropFrame.GetPipe(ProfileName, FileName, ProfileMat, T3, Tw, Color, Notes, GUID)
        End Function

        ''' <summary>
        ''' Formats diameter and thickness with the NAME_DYNAMIC_STEEL_PIPE pattern. String.Format
        ''' uses the current culture, so a thickness of 4.5 can appear as "4,5".
        ''' </summary>
        Public Function GetDynamicName() As String
            Return String.Format(NAME_DYNAMIC_STEEL_PIPE, T3, Tw)
        End Function
    End Class

    ''' <summary>
    ''' Tee section, with separate flange (Tf) and web (Tw) thicknesses alongside depth T3 and
    ''' flange width T2.
    ''' </summary>
    Public Class CPropFrame_SteelTEE_T

        Inherits CDynamicNamesPropFrame_Base


        ''' <summary>
        ''' Espesor de Pared superior
        ''' </summary>
        ''' <returns></returns>
        Property Tf As Double

        ''' <summary>
        ''' Espesor de Pared inferior
        ''' </summary>
        ''' <returns></returns>
        Property Tw As Double

        ''' <summary>
        ''' Profiles with a single thickness "t" give flange and web the same value. For example,
        ''' t=10 yields Tf=10 and Tw=10.
        ''' </summary>
        Sub TranslateParameters(parameters As SortedDictionary(Of String, ProfileItemParameter))
            Tf = parameters("t").Value 'Espesor de ala superior
            Tw = parameters("t").Value 'Espesor de ala inferior

            T3 = parameters("h").Value  'Profundidad
            T2 = parameters("b").Value  'Ancho de patines 

        End Sub

        ''' <summary>
        ''' Hot-rolled profiles carry two thicknesses: "t2" goes to the flange Tf and "t1" to the
        ''' web Tw. The Boolean only selects this overload and is not read.
        ''' </summary>
        Sub TranslateParameters(parameters As SortedDictionary(Of String, ProfileItemParameter), hotrolled As Boolean)
            Tf = parameters("t2").Value  'Espesor de ala superior
            Tw = parameters("t1").Value  'Espesor de ala inferior

            T3 = parameters("h").Value  'Profundidad
            T2 = parameters("b").Value  'Ancho de patines 

        End Sub


        ''' <summary>
        ''' SetTee takes depth, flange width, flange thickness and web thickness in that order,
        ''' matching T3, T2, Tf, Tw.
        ''' </summary>
        Function Set_PropFrame(csimodel As ETABSv1.cSapModel) As Integer
            Return csimodel.PropFrame.SetTee(ProfileName, ProfileMat, T3, T2, Tf, Tw)
        End Function
        Function Set_PropFrame(csimodel As SAP2000v1.cSapModel) As Integer
            Return csimodel.PropFrame.SetTee(ProfileName, ProfileMat, T3, T2, Tf, Tw)
        End Function
        Function Set_PropFrame(csimodel As CSiBridge1.cSapModel) As Integer
            Return csimodel.PropFrame.SetTee(ProfileName, ProfileMat, T3, T2, Tf, Tw)
        End Function


        Function Get_PropFrame(ByVal csimodel As ETABSv1.cSapModel) As Integer
            Return csimodel.PropFrame.GetTee(ProfileName, FileName, ProfileMat, T3, T2, Tf, Tw, Color, Notes, GUID)
        End Function
        Function Get_PropFrame(csimodel As SAP2000v1.cSapModel) As Integer
            Return csimodel.PropFrame.GetTee(ProfileName, FileName, ProfileMat, T3, T2, Tf, Tw, Color, Notes, GUID)
        End Function
        Function Get_PropFrame(csimodel As CSiBridge1.cSapModel) As Integer
            Return csimodel.PropFrame.GetTee(ProfileName, FileName, ProfileMat, T3, T2, Tf, Tw, Color, Notes, GUID)
        End Function


        Function Get_PropFrame(csimodel As CSiAPIv1.cSapModel) As Integer
            Return csimodel.PropFrame.GetTee(ProfileName, FileName, ProfileMat, T3, T2, Tf, Tw, Color, Notes, GUID)
        End Function


        ''' <summary>
        ''' Example: T3=200, Tf=10, Tw=8, T2=150 gives "T200-10-8-150". Decimal separators follow
        ''' the current culture.
        ''' </summary>
        Public Function GetDynamicName() As String
            Return String.Format("T{0}-{1}-{2}-{3}", T3, Tf, Tw, T2)
        End Function
    End Class

    ''' <summary>
    ''' Rectangular or square tube sent to the model through SetTube with depth T3, width T2 and the
    ''' two wall thicknesses.
    ''' </summary>
    Public Class CPropFrame_SteelBox_P

        Inherits CDynamicNamesPropFrame_Base


        ''' <summary>
        ''' Espesor de Pared lateral
        ''' </summary>
        ''' <returns></returns>
        Property Tf As Double

        ''' <summary>
        ''' Espesor de Pared inferior
        ''' </summary>
        ''' <returns></returns>
        Property Tw As Double


        ''' <summary>
        ''' Both wall thicknesses come from the single key "t", while depth and width come from "h"
        ''' and "b".
        ''' </summary>
        Sub TranslateParameters(parameters As SortedDictionary(Of String, ProfileItemParameter))
            Tf = parameters("t").Value 'Espesor de ala lateral
            Tw = parameters("t").Value 'Espesor de ala inferior

            T3 = parameters("h").Value  'Profundidad
            T2 = parameters("b").Value  'Ancho de patines 
        End Sub


        ''' <summary>
        ''' Square tubes: width T2 is also taken from "h", so h=100 with t=5 gives a 100 by 100 tube
        ''' with both thicknesses 5. Key "b" is not read here.
        ''' </summary>
        Sub TranslateParameters(parameters As SortedDictionary(Of String, ProfileItemParameter), isSquare As Boolean)
            Tf = parameters("t").Value 'Espesor de ala lateral
            Tw = parameters("t").Value 'Espesor de ala inferior

            T3 = parameters("h").Value  'Profundidad
            T2 = parameters("h").Value  'Ancho de patines 
        End Sub

        Function Set_PropFrame(csimodel As ETABSv1.cSapModel) As Integer
            Return csimodel.PropFrame.SetTube(ProfileName, ProfileMat, T3, T2, Tf, Tw)
        End Function
        Function Set_PropFrame(csimodel As SAP2000v1.cSapModel) As Integer
            Return csimodel.PropFrame.SetTube(ProfileName, ProfileMat, T3, T2, Tf, Tw)
        End Function
        Function Set_PropFrame(csimodel As CSiBridge1.cSapModel) As Integer
            Return csimodel.PropFrame.SetTube(ProfileName, ProfileMat, T3, T2, Tf, Tw)
        End Function
        Function Set_PropFrame(csimodel As CSiAPIv1.cSapModel) As Integer
            Return csimodel.PropFrame.SetTube(ProfileName, ProfileMat, T3, T2, Tf, Tw)
        End Function


        Function Get_PropFrame(ByVal csimodel As ETABSv1.cSapModel) As Integer
            Return csimodel.PropFrame.GetTube(ProfileName, FileName, ProfileMat, T3, T2, Tf, Tw, Color, Notes, GUID)
        End Function

        ''' <summary>
        ''' The SAP2000 read queries the model three times, and only the status of the last call is
        ''' returned.
        ''' </summary>
        Function Get_PropFrame(csimodel As SAP2000v1.cSapModel) As Integer
            Dim Patch As Integer = csimodel.PropFrame.GetTube(ProfileName, FileName, ProfileMat, T3, T2, Tf, Tw, Color, Notes, GUID)

            'Patch para lectura de Secciones de BIMLINk 1.0
            Dim sapType As SAP2000v1.eFramePropType = SAP2000v1.eFramePropType.BuiltupICoverplate
            ' GetTypeOAPI fills sapType with the frame-property type stored for ProfileName, and
            ' its status replaces that of the first read.
            Patch = csimodel.PropFrame.GetTypeOAPI(ProfileName, sapType)
            ' Reads the tube again, so the properties end up holding this call's values and Patch
            ' holds its status.
            Patch = csimodel.PropFrame.GetTube(ProfileName, FileName, ProfileMat, T3, T2, Tf, Tw, Color, Notes, GUID)

            Return Patch
        End Function
        Function Get_PropFrame(csimodel As CSiBridge1.cSapModel) As Integer
            Return csimodel.PropFrame.GetTube(ProfileName, FileName, ProfileMat, T3, T2, Tf, Tw, Color, Notes, GUID)
        End Function

        Function Get_PropFrame(ByVal csimodel As CSiAPIv1.cSapModel) As Integer
            Return csimodel.PropFrame.GetTube(ProfileName, FileName, ProfileMat, T3, T2, Tf, Tw, Color, Notes, GUID)
        End Function

        ''' <summary>
        ''' Example: T3=100, T2=50, Tw=5 yields "P100*50*5". Tf does not enter the name.
        ''' </summary>
        Public Function GetDynamicName() As String
            Dim nametube As String = "P{0}*{1}*{2}"
            nametube = String.Format(nametube, T3, T2, Tw)
            Return String.Format("P{0}*{1}*{2}", T3, T2, Tw)
        End Function
    End Class

    ''' <summary>
    ''' Angle section with two leg thicknesses, tf and tw, plus depth T3 and width T2.
    ''' </summary>
    Public Class CPropFrame_SteelAngle_L

        Inherits CDynamicNamesPropFrame_Base


        ''' <summary>
        ''' Espesor de Pared
        ''' </summary>
        Property tf As Double
        ''' <summary>
        ''' The summary above covers tf only. tw is the second leg thickness, filled from the same
        ''' key or from "t1" depending on the overload.
        ''' </summary>
        Property tw As Double

        ''' <summary>
        ''' A single "t" gives both legs the same thickness. For example, t=8 sets tf=8 and tw=8.
        ''' </summary>
        Sub TranslateParameters(parameters As SortedDictionary(Of String, ProfileItemParameter))
            tf = parameters("t").Value 'Espesor de ala lateral
            tw = parameters("t").Value 'Espesor de ala inferior

            T3 = parameters("h").Value  'Profundidad
            T2 = parameters("b").Value  'Ancho de patines

        End Sub

        ''' <summary>
        ''' Hot-rolled angles map "t2" to tf and "t1" to tw. The Boolean is not read.
        ''' </summary>
        Sub TranslateParameters(parameters As SortedDictionary(Of String, ProfileItemParameter), hotrolled As Boolean)
            tf = parameters("t2").Value  'Espesor de ala superior
            tw = parameters("t1").Value  'Espesor de ala inferior

            T3 = parameters("h").Value  'Profundidad
            T2 = parameters("b").Value  'Ancho de patines 

        End Sub


        ''' <summary>
        ''' SetAngle receives depth, width, tf and tw in that order, and the API status code is
        ''' returned as is.
        ''' </summary>
        Function Set_PropFrame(csimodel As ETABSv1.cSapModel) As Integer
            Return csimodel.PropFrame.SetAngle(ProfileName, ProfileMat, T3, T2, tf, tw)
        End Function
        Function Set_PropFrame(csimodel As SAP2000v1.cSapModel) As Integer
            Return csimodel.PropFrame.SetAngle(ProfileName, ProfileMat, T3, T2, tf, tw)
        End Function
        Function Set_PropFrame(csimodel As CSiBridge1.cSapModel) As Integer
            Return csimodel.PropFrame.SetAngle(ProfileName, ProfileMat, T3, T2, tf, tw)
        End Function

        Function Get_PropFrame(ByVal csimodel As ETABSv1.cSapModel) As Integer
            Return csimodel.PropFrame.GetAngle(ProfileName, FileName, ProfileMat, T3, T2, tf, tw, Color, Notes, GUID)
        End Function

        Function Get_PropFrame(csimodel As SAP2000v1.cSapModel) As Integer
            Return csimodel.PropFrame.GetAngle(ProfileName, FileName, ProfileMat, T3, T2, tf, tw, Color, Notes, GUID)
        End Function

        Function Get_PropFrame(csimodel As CSiBridge1.cSapModel) As Integer
            Return csimodel.PropFrame.GetAngle(ProfileName, FileName, ProfileMat, T3, T2, tf, tw, Color, Notes, GUID)
        End Function

        Function Get_PropFrame(ByVal csimodel As CSiAPIv1.cSapModel) As Integer
            Return csimodel.PropFrame.GetAngle(ProfileName, FileName, ProfileMat, T3, T2, tf, tw, Color, Notes, GUID)
        End Function


        ''' <summary>
        ''' Only tw enters the name, together with T3 and T2, formatted by the
        ''' NAME_DYNAMIC_STEEL_ANGLE pattern.
        ''' </summary>
        Public Function GetDynamicName() As String
            Return String.Format(NAME_DYNAMIC_STEEL_ANGLE, T3, T2, tw)
        End Function
    End Class

    ''' <summary>
    ''' Channel section with flange thickness tf and web thickness tw. It has a single
    ''' TranslateParameters that reads "t", "h" and "b".
    ''' </summary>
    Public Class CPropFrame_SteelChannel_C

        Inherits CDynamicNamesPropFrame_Base


        ''' <summary>
        ''' Espesor de Pared
        ''' </summary>
        Property tf As Double
        ''' <summary>
        ''' Web thickness. It always equals tf after TranslateParameters, because both come from
        ''' "t".
        ''' </summary>
        Property tw As Double

        ''' <summary>
        ''' Example: t=6, h=160, b=65 sets tf=tw=6, T3=160 and T2=65.
        ''' </summary>
        Sub TranslateParameters(parameters As SortedDictionary(Of String, ProfileItemParameter))
            tf = parameters("t").Value 'Espesor de ala lateral
            tw = parameters("t").Value 'Espesor de ala inferior

            T3 = parameters("h").Value  'Profundidad
            T2 = parameters("b").Value  'Ancho de patines 
        End Sub

        Function Set_PropFrame(csimodel As ETABSv1.cSapModel) As Integer
            Return csimodel.PropFrame.SetChannel(ProfileName, ProfileMat, T3, T2, tf, tw)
        End Function
        Function Set_PropFrame(csimodel As SAP2000v1.cSapModel) As Integer
            Return csimodel.PropFrame.SetChannel(ProfileName, ProfileMat, T3, T2, tf, tw)
        End Function
        Function Set_PropFrame(csimodel As CSiBridge1.cSapModel) As Integer
            Return csimodel.PropFrame.SetChannel(ProfileName, ProfileMat, T3, T2, tf, tw)
        End Function

        Function Get_PropFrame(ByVal csimodel As ETABSv1.cSapModel) As Integer
            Return csimodel.PropFrame.GetChannel(ProfileName, FileName, ProfileMat, T3, T2, tf, tw, Color, Notes, GUID)
        End Function
        Function Get_PropFrame(csimodel As SAP2000v1.cSapModel) As Integer
            Return csimodel.PropFrame.GetChannel(ProfileName, FileName, ProfileMat, T3, T2, tf, tw, Color, Notes, GUID)
        End Function
        Function Get_PropFrame(csimodel As CSiBridge1.cSapModel) As Integer
            Return csimodel.PropFrame.GetChannel(ProfileName, FileName, ProfileMat, T3, T2, tf, tw, Color, Notes, GUID)
        End Function

        Function Get_PropFrame(ByVal csimodel As CSiAPIv1.cSapModel) As Integer
            Return csimodel.PropFrame.GetChannel(ProfileName, FileName, ProfileMat, T3, T2, tf, tw, Color, Notes, GUID)
        End Function
        Public Function GetDynamicName() As String
            ' As with the angle, only tw represents the thickness in the
            ' NAME_DYNAMIC_STEEL_CHANNEL name.
            Return String.Format(NAME_DYNAMIC_STEEL_CHANNEL, T3, T2, tw)
        End Function
    End Class

    ''' <summary>
    ''' Lipped cold-formed channel described by two sets of properties. Tf and Tw feed the ETABS
    ''' channel call, while Thickness, Radius and LipDepth feed the SAP2000 and CSiBridge
    ''' cold-formed C calls and the generated name.
    ''' </summary>
    Public Class CPropFrame_ColdFormed_CC

        Inherits CDynamicNamesPropFrame_Base


        ''' <summary>
        ''' Espesor de Pared superior
        ''' </summary>
        ''' <returns></returns>
        Property Tf As Double

        ''' <summary>
        ''' Espesor de Pared inferior
        ''' </summary>
        ''' <returns></returns>
        Property Tw As Double

        ''' <summary>
        ''' Lip extension read from "e" by the one-argument TranslateParameters. It is separate from
        ''' LipDepth, which the Set calls and GetDynamicName use.
        ''' </summary>
        Property E1 As Double

        Property Thickness As Double
        Property Radius As Double

        Property LipDepth As Double

        ''' <summary>
        ''' This overload leaves Thickness, Radius and LipDepth untouched, so SetColdC and
        ''' GetDynamicName see whatever those held before.
        ''' </summary>
        Sub TranslateParameters(parameters As SortedDictionary(Of String, ProfileItemParameter))
            Tf = parameters("t").Value  'Espesor de ala superior
            Tw = parameters("t").Value  'Espesor de ala inferior

            T3 = parameters("h").Value  'Profundidad
            T2 = parameters("b").Value  'Ancho de patines 

            E1 = parameters("e").Value  'Prolongacion de labios en C

        End Sub

        ''' <summary>
        ''' Cold-formed overload: the corner radius is fixed at 0 and Tf and Tw copy Thickness. For
        ''' example, t=2, h=150, b=50, e=20 gives Thickness=Tf=Tw=2, T3=150, T2=50 and LipDepth=20.
        ''' </summary>
        Sub TranslateParameters(parameters As SortedDictionary(Of String, ProfileItemParameter), coldformed As Boolean)
            Thickness = parameters("t").Value  'Espesor de panel
            Radius = 0  'Radio de curvature

            T3 = parameters("h").Value  'Profundidad
            T2 = parameters("b").Value  'Ancho de patines 

            LipDepth = parameters("e").Value  'Prolongacion de labios en C

            Tf = Thickness  'Espesor de ala superior
            Tw = Thickness  'Espesor de ala inferior

        End Sub

        ''' <summary>
        ''' For ETABS the section is defined as a plain channel from T3, T2, Tf and Tw, so no lip
        ''' depth is sent.
        ''' </summary>
        Function Set_PropFrame(csimodel As ETABSv1.cSapModel) As Integer
            Return csimodel.PropFrame.SetChannel(ProfileName, ProfileMat, T3, T2, Tf, Tw)
        End Function
        Function Set_PropFrame(csimodel As SAP2000v1.cSapModel) As Integer
            ' SetColdC takes depth, width, thickness, corner radius and lip depth. Radius is 0
            ' when the cold-formed TranslateParameters filled it.
            Return csimodel.PropFrame.SetColdC(ProfileName, ProfileMat, T3, T2, Thickness, Radius, LipDepth)
        End Function
        Function Set_PropFrame(csimodel As CSiBridge1.cSapModel) As Integer
            Return csimodel.PropFrame.SetColdC(ProfileName, ProfileMat, T3, T2, Thickness, Radius, LipDepth)
        End Function

        ''' <summary>
        ''' The ETABS read takes the dimensions and material from its arguments instead of querying
        ''' csimodel, and it always returns 0.
        ''' </summary>
        Function Get_PropFrame(ByVal csimodel As ETABSv1.cSapModel, tt3 As Double, tt2 As Double, ttf As Double, ttw As Double, material As String) As Integer
            T3 = tt3
            T2 = tt2
            Tf = ttf
            Tw = ttw
            LipDepth = 15
            ' Thickness copies the flange value, so GetDynamicName then yields
            ' "CC{tt3}-{ttf}-15-{tt2}".
            Thickness = Tf
            ProfileMat = material
            Return 0
        End Function

        Function Get_PropFrame(csimodel As SAP2000v1.cSapModel) As Integer
            ' Reads thickness, radius and lip depth back through ByRef write-back. Tf and Tw are
            ' not updated by this read.
            Return csimodel.PropFrame.GetColdC(ProfileName, FileName, ProfileMat, T3, T2, Thickness, Radius, LipDepth, Color, Notes, GUID)
        End Function
        Function Get_PropFrame(csimodel As CSiBridge1.cSapModel) As Integer
            Return csimodel.PropFrame.GetColdC(ProfileName, FileName, ProfileMat, T3, T2, Thickness, Radius, LipDepth, Color, Notes, GUID)
        End Function

        Public Function GetDynamicName() As String
            ' Example: T3=150, Thickness=2, LipDepth=20, T2=50 gives "CC150-2-20-50". Decimal
            ' separators follow the current culture.
            Return String.Format("CC{0}-{1}-{2}-{3}", T3, Thickness, LipDepth, T2)
        End Function
    End Class

End Namespace
