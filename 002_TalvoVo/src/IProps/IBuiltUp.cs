namespace TalvoVo.IProps
{
    interface IBuiltUp
    {
        int GetCoverPlatedI(string Name, ref string SectName, ref double FyTopFlange, ref double FyWeb, ref double FyBotFlange, ref double Tc, ref double Bc, ref string MatPropTop, ref double Tcb, ref double Bcb, ref string MatPropBot, ref int Color, ref string Notes, ref string GUID);
        int SetCoverPlatedI(string Name, string SectName, double FyTopFlange, double FyWeb, double FyBotFlange, double Tc, double Bc, string MatPropTop, double Tcb, double Bcb, string MatPropBot, int Color = -1, string Notes = "", string GUID = "");

        int GetHybridISection(string Name, ref string MatPropTopFlange, ref string MatPropWeb, ref string MatPropBotFlange, ref double T3, ref double T2, ref double Tf, ref double Tw, ref double T2b, ref double Tfb, ref int Color, ref string Notes, ref string GUID);
        int GetHybridUSection(string Name, ref string WebMaterial, ref string TopFlangeMaterial, ref string BotFlangeMaterial, ref double[] T, ref int Color, ref string Notes, ref string GUID);
        int SetHybridISection(string Name, string MatPropTopFlange, string MatPropWeb, string MatPropBotFlange, double T3, double T2, double Tf, double Tw, double T2b, double Tfb, int Color = -1, string Notes = "", string GUID = "");
        /// <summary>
        /// The U section's dimensions travel as one array T, passed by ref even in the Set call.
        /// </summary>
        int SetHybridUSection(string Name, string WebMaterial, string TopFlangeMaterial, string BotFlangeMaterial, ref double[] T, int Color = -1, string Notes = "", string GUID = "");
    }


}
