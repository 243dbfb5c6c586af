Namespace BIMLINK.PropFrames
    ''' <summary>
    ''' The user's own parametric profile families (type 999, PROFILE_USER_PARAMETRIC) that
    ''' CBimLink.Create_profiles turns into CSi sections, by the sub-type number the Tekla profile
    ''' catalog gives each family.
    ''' </summary>
    Public NotInheritable Class AcceptedElementTypes
        Public Enum YOURPROFILES As Integer
            PRECAST_I = 999001
            REC_PLATE = 999002
            RECTT = 999003
            I_COVERPLATE_I = 999004
            I_PROFILES = 999005
        End Enum
    End Class
End Namespace
