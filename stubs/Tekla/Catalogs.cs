// Stand-in for Tekla Structures: the material and profile catalogs, kept in the model file. Not
// the real Open API. Enum numbers follow the project's own mirror enums.
using System.Collections;
using System.Linq;
using Newtonsoft.Json;
using Tekla.Structures.StandIn;

namespace Tekla.Structures.Catalogs
{
    public class MaterialItem
    {
        public enum MaterialItemTypeEnum
        {
            MATERIAL_UNKNOWN = 0, MATERIAL_STEEL = 1, MATERIAL_CONCRETE = 2, MATERIAL_TIMBER = 3, MATERIAL_MISC = 4, MATERIAL_REBAR = 5, MATERIAL_REBAR_MESH = 6
        }
        public string MaterialName { get; set; } = "";
        public MaterialItemTypeEnum Type { get; set; }
        public double ProfileDensity { get; set; }

        /// <summary>Reads the catalog entry of MaterialName; false when there is none.</summary>
        public bool Select()
        {
            var s = Store.Current;
            var m = s?.Materials.FirstOrDefault(x => x.MaterialName == MaterialName);
            if (m == null) return false;
            Type = m.Type;
            ProfileDensity = m.ProfileDensity;
            return true;
        }

        /// <summary>Adds the material to the catalog, or replaces the entry of the same name.</summary>
        public bool Insert()
        {
            var s = Store.Current;
            if (s == null || string.IsNullOrEmpty(MaterialName)) return false;
            s.Materials.RemoveAll(x => x.MaterialName == MaterialName);
            s.Materials.Add(new MaterialItem { MaterialName = MaterialName, Type = Type, ProfileDensity = ProfileDensity });
            return true;
        }
    }

    public class ProfileItemParameter
    {
        public string Symbol { get; set; } = "";
        public double Value { get; set; }
    }

    public abstract class ProfileItem
    {
        public enum ProfileItemTypeEnum
        {
            PROFILE_UNKNOWN = 0, PROFILE_I = 1, PROFILE_L = 2, PROFILE_Z = 3, PROFILE_U = 4, PROFILE_PL = 5, PROFILE_D = 6, PROFILE_PD = 7,
            PROFILE_P = 8, PROFILE_C = 9, PROFILE_T = 10, PROFILE_HK = 11, PROFILE_HQ = 13, PROFILE_ZZ = 15, PROFILE_CC = 16, PROFILE_CW = 17,
            PROFILE_CU = 18, PROFILE_EB = 19, PROFILE_BF = 20, PROFILE_SPD = 21, PROFILE_EC = 22, PROFILE_ED = 23, PROFILE_EE = 24, PROFILE_EF = 25,
            PROFILE_EZ = 26, PROFILE_EW = 27, PROFILE_POLYGON_PLATE = 51, PROFILE_SP = 101, PROFILE_RCDL = 102, PROFILE_RCXX = 103, PROFILE_RCL = 104,
            PROFILE_RCDX = 105, PROFILE_RCX = 106, PROFILE_USER_DEFINED = 998, PROFILE_USER_PARAMETRIC = 999
        }
        /// <summary>Type number times 1000 plus an index, as in the project's mirror; the user's own parametric families carry their own numbers.</summary>
        public enum ProfileItemSubTypeEnum
        {
            PROFILE_UNKNOWN_SUBTYPE = 0, PROFILE_I_HOT_ROLLED = 1001, PROFILE_I_WELDED_SYMMETRICAL = 1002, PROFILE_L_HOT_ROLLED = 2001,
            PROFILE_U_HOT_ROLLED = 4001, PROFILE_PL_DEFAULT = 5001, PROFILE_D_CIRCULAR = 6001, PROFILE_PD_CIRCULAR = 7001, PROFILE_P_SQUARE = 8001,
            PROFILE_P_RECTANGULAR = 8002, PROFILE_C_HOT_ROLLED = 9001, PROFILE_C_COLD_ROLLED = 9002, PROFILE_T_HOT_ROLLED = 10001,
            PROFILE_CC_SYMMETRICAL = 16001, PROFILE_CU_SYMMETRICAL = 18001, PROFILE_RCL_DEFAULT = 104001
        }
        public ArrayList aProfileItemParameters { get; set; } = new ArrayList();
        public string ParameterString { get; set; } = "";
        public ProfileItemTypeEnum ProfileItemType { get; set; }
        public ProfileItemSubTypeEnum ProfileItemSubType { get; set; }

        protected bool Fill(ProfileEntry entry)
        {
            if (entry == null) return false;
            ProfileItemType = (ProfileItemTypeEnum)entry.ProfileItemType;
            ProfileItemSubType = (ProfileItemSubTypeEnum)entry.ProfileItemSubType;
            aProfileItemParameters = new ArrayList(entry.Parameters.Select(p => new ProfileItemParameter { Symbol = p.Symbol, Value = p.Value }).ToList());
            ParameterString = string.Join("*", entry.Parameters.Select(p => p.Value.ToString(System.Globalization.CultureInfo.InvariantCulture)));
            return true;
        }
    }

    public class LibraryProfileItem : ProfileItem
    {
        public string ProfileName { get; set; } = "";
        /// <summary>Reads the library profile named ProfileName; false when the catalog has none.</summary>
        public bool Select()
        {
            var entry = Store.Current?.FindProfile(ProfileName, false);
            if (entry != null) ProfileName = entry.ProfileName;
            return Fill(entry);
        }
    }

    public class ParametricProfileItem : ProfileItem
    {
        /// <summary>Reads the parametric family that the profile string starts with, its parameters from the string's numbers.</summary>
        public bool Select(string ProfileName)
        {
            return Fill(Store.Current?.FindProfile(ProfileName, true));
        }
    }
}
