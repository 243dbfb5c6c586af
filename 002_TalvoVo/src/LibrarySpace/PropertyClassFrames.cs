/*
 * Builds a catalogue of frame section properties from a CSi API frame-property object. The public
 * constructor tries that object as an ETABS, a SAP2000 and a CSiBridge cPropFrame in turn. Each
 * attempt asks for the name list and, for every name, stores a new PropertyClassFrame in
 * Sord_tItems under that name. A wrong cast gives null, so the call on it throws and the empty
 * catch moves on to the next API. The private constructor only fills the name-to-enum lookup, and
 * nothing here fills Sord_tProfiles.
 */
using System;
using System.Collections.Generic;
using TalvoVo.LibrarySpace.Catalogs;

namespace TalvoVo.LibrarySpace
{
    /// <summary>
    /// Property database for frames according software type
    /// </summary>
    public class PropertyClassFrames : TalvoVo.LibrarySpace.AbsPropertyFrameBase
    {
        /// <summary>
        /// Maps an enum member's ToString text to the member, so "Channel" maps to
        /// eFramePropType.Channel; only the private constructor fills it, so the public constructor
        /// leaves it empty.
        /// </summary>
        private SortedDictionary<string, eFramePropType> EqFramePropType = new SortedDictionary<string, eFramePropType>();
        /// <summary>
        /// Dictionary of items with basic parameters
        /// </summary>
        public SortedDictionary<string, PropertyClassFrame> Sord_tItems = new SortedDictionary<string, PropertyClassFrame>();
        /// <summary>
        /// Dictionary of items with extended profile geometry
        /// </summary>
        public SortedDictionary<string, AbsClassProfileFrame> Sord_tProfiles = new SortedDictionary<string, AbsClassProfileFrame>();
        private PropertyClassFrames() : base()
        {
            // Twelve of the enum's members are registered, and types such as DblAngle or General
            // have no entry. Add throws on a repeated key, which cannot happen here because each
            // name is distinct.
            EqFramePropType.Add(eFramePropType.I.ToString(), eFramePropType.I);
            EqFramePropType.Add(eFramePropType.Channel.ToString(), eFramePropType.Channel);
            EqFramePropType.Add(eFramePropType.T.ToString(), eFramePropType.T);
            EqFramePropType.Add(eFramePropType.Angle.ToString(), eFramePropType.Angle);
            EqFramePropType.Add(eFramePropType.Box.ToString(), eFramePropType.Box);
            EqFramePropType.Add(eFramePropType.Pipe.ToString(), eFramePropType.Pipe);
            EqFramePropType.Add(eFramePropType.Rectangular.ToString(), eFramePropType.Rectangular);
            EqFramePropType.Add(eFramePropType.Circle.ToString(), eFramePropType.Circle);
            EqFramePropType.Add(eFramePropType.SD.ToString(), eFramePropType.SD);
            EqFramePropType.Add(eFramePropType.Variable.ToString(), eFramePropType.Variable);
            EqFramePropType.Add(eFramePropType.SteelPlate.ToString(), eFramePropType.SteelPlate);
            EqFramePropType.Add(eFramePropType.SteelRod.ToString(), eFramePropType.SteelRod);
        }
        /// <summary>
        ///  Property of frames library, object list and profiles
        /// </summary>
        /// <param name="m_link">link cPropFrame object from any CSi soft API</param>
        public PropertyClassFrames(Object m_link) : base()
        {
            // Attempt as ETABS; if m_link is another type, the as cast yields null and GetNameList
            // throws into the catch.
            try
            {
                ETABSv1.cPropFrame mlink = m_link as ETABSv1.cPropFrame;
                // GetNameList writes the count and the name array through ref; the same result,
                // count and array fields are overwritten by every attempt.
                result = mlink.GetNameList(ref n_names, ref i_names);
                // A count of zero adds nothing and leaves the dictionary empty.
                if (n_names > 0)
                {
                    foreach (String itemname in i_names)
                    {
                        PropertyClassFrame myCSiprop = new PropertyClassFrame(mlink, itemname);
                        // Add throws on a repeated name, which ends this loop in the catch while
                        // keeping the entries already added.
                        Sord_tItems.Add(itemname, myCSiprop);
                    }
                }
            }
            catch (Exception)
            { //do nothing   
            }
            // Runs even after the ETABS attempt worked; for an ETABS object this cast is null and
            // the block does nothing.
            try
            {
                SAP2000v1.cPropFrame m_link2 = m_link as SAP2000v1.cPropFrame;
                result = m_link2.GetNameList(ref n_names, ref i_names);
                if (n_names > 0)
                {
                    foreach (String itemname in i_names)
                    {
                        PropertyClassFrame myCSiprop = new PropertyClassFrame(m_link2, itemname);
                        Sord_tItems.Add(itemname, myCSiprop);
                    }
                }
            }
            catch (Exception)
            {//do nothing   
            }
            // Same pattern for CSiBridge, the last API tried.
            try
            {
                CSiBridge1.cPropFrame m_link3 = m_link as CSiBridge1.cPropFrame;
                result = m_link3.GetNameList(ref n_names, ref i_names);
                if (n_names > 0)
                {
                    foreach (String itemname in i_names)
                    {
                        PropertyClassFrame myCSiprop = new PropertyClassFrame(m_link3, itemname);
                        Sord_tItems.Add(itemname, myCSiprop);
                    }
                }
            }
            catch (Exception)
            {//do nothing   
            }
        }
        //***************************************************************L
        //***************************************************************L
        //***************************************************************L
        /// <summary>
        /// Frame profile typification
        /// </summary>
        public enum eFramePropType
        {
            /// <summary>
            /// Values are set explicitly from 1 to 46, so reordering members keeps each number
            /// unchanged.
            /// </summary>
            I = 1,

            Channel = 2,

            T = 3,

            Angle = 4,

            DblAngle = 5,

            Box = 6,

            Pipe = 7,

            Rectangular = 8,

            Circle = 9,

            General = 10,

            DbChannel = 11,

            Auto = 12,

            SD = 13,

            Variable = 14,

            Joist = 15,

            Bridge = 16,

            Cold_C = 17,

            Cold_2C = 18,

            Cold_Z = 19,

            Cold_L = 20,

            Cold_2L = 21,

            Cold_Hat = 22,

            BuiltupICoverplate = 23,

            PCCGirderI = 24,

            PCCGirderU = 25,

            BuiltupIHybrid = 26,

            BuiltupUHybrid = 27,

            Concrete_L = 28,

            FilledTube = 29,

            FilledPipe = 30,

            EncasedRectangle = 31,

            EncasedCircle = 32,

            BucklingRestrainedBrace = 33,

            CoreBrace_BRB = 34,

            ConcreteTee = 35,

            ConcreteBox = 36,

            ConcretePipe = 37,

            ConcreteCross = 38,

            SteelPlate = 39,

            SteelRod = 40,

            PCCGirderSuperT = 41,

            Cold_Box = 42,

            Cold_I = 43,

            Cold_Pipe = 44,

            Cold_T = 45,

            Trapezoidal = 46
        }
    }
}
