using Tekla.Structures.Model;
using TalvoVo.BimLink.Geom3d;
using System;
using System.Linq;

namespace TalvoVo.BimLink.ModelSpace
{
    /// <summary>
    /// Base class for a beam defined by a start point and an end point.
    /// </summary>
    public abstract class AbsBaseClassBeam
    {
        /// <summary>
        /// Types of beams.
        /// </summary>
        public enum BeamTypeEnum
        {
            /// <summary>
            /// Simple beam defined by two endpoints.
            /// </summary>
            BEAM = 0,
            /// <summary>
            /// Panel.
            /// </summary>
            PANEL = 1,
            /// <summary>
            /// Strip footing.
            /// </summary>
            STRIP_FOOTING = 2,
            /// <summary>
            /// Pad footing.
            /// </summary>
            PAD_FOOTING = 3,
            /// <summary>
            /// Column.
            /// </summary>
            COLUMN = 4
        }

        #region Field
        private Beam m_teklaBeam;
        #endregion Field

        #region Properties
        /// <summary>
        /// Gets the start point of the beam.
        /// </summary>
        public ClassPoint3D StartPoint
        {
            // The constructors shown never assign this, so it stays null until a caller sets it.
            // ClassPoint3D is a class, so this holds a reference, and Translate on that point
            // moves this beam's start as well.
            get;
            set;
        }

        /// <summary>
        /// Gets the end point of the beam.
        /// </summary>
        public ClassPoint3D EndPoint
        {
            // Also null until assigned. If one point instance is shared for both ends, moving it
            // moves both ends.
            get;
            set;
        }

        /// <summary>
        /// Gets the start point offset of the beam.
        /// </summary>
        public ClassOffset StartPointOffset 
        {
            // ClassOffset is a reference type, so assigning one instance to both ends links the
            // two offsets.
            get;
            set;
        }

        /// <summary>
        /// Gets the end point offset of the beam.
        /// </summary>
        public ClassOffset EndPointOffset 
        {
            // Null until assigned; callers must check for null before reading Dx, Dy or Dz.
            get;
            set;
        }

        /// <summary>
        /// Gets the type of beam object.
        /// </summary>
        public BeamTypeEnum Type
        {
            // With no setter, this can be assigned only inside this class's constructors. Until
            // then it reads as BEAM, the enum's zero value.
            get;
        }
        #endregion Properties

        #region Constructors
       
       /// <summary>
       /// These constructors are protected, so only derived types can call them.
       /// </summary>
       protected AbsBaseClassBeam() { }
       protected AbsBaseClassBeam(BeamTypeEnum beamType) { }
       
        /// <summary>
        /// Creates a new instance of the beam from a start point and an end point.
        /// </summary>
        /// 
        /// <param name="startPoint">Start point of the beam.</param>
        /// <param name="endPoint">End point of the beam.</param>
        public AbsBaseClassBeam(ClassPoint3D startPoint,ClassPoint3D endPoint)  { }
        #endregion Constructors

        #region Methods

        /// <summary>
        /// Deletes this beam.  
        /// </summary>
        /// 
        /// <returns><c>True</c> if the delete is successful, <c>False</c> otherwise.</returns>
        public bool Delete() { return true; }

        /// <summary>
        /// Inserts this beam.
        /// </summary>
        /// 
        /// <returns><c>True</c> if the insert is successful, <c>False</c> otherwise.</returns>
        public bool Insert() { return true; }

        /// <summary>
        /// Modifies this beam. 
        /// </summary>
        /// 
        /// <returns><c>True</c> if the modify is successful, <c>False</c> otherwise.</returns>
        public bool Modify() { return true; }

        /// <summary>
        /// Selects this beam.
        /// </summary>
        /// 
        /// <returns><c>True</c> if the select is successful, <c>False</c> otherwise.</returns>
        public bool Select() { return true; }
        #endregion Methods
  }
}
