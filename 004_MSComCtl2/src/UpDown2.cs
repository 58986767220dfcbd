/*
 * Binds two COM up-down coclasses into managed code. Each extern member forwards through COM by
 * its DispId, and both classes share IUpDown and the DUpDownEvents_Event source. The two classes
 * differ only in Guid and in whether the FHidden type-library flag is set.
 */
namespace MSComCtl2 {
    using System;
    using System.Runtime.InteropServices;
    using System.Reflection;

    
    
    /// <summary>
    /// DefaultMember("Value") makes Value the member reached by reflection or late-bound calls that
    /// give no member name, such as Type.InvokeMember with an empty name.
    /// </summary>
    [TypeLibType(((short)(54)))]
    [Guid("CEDFFAFD-3C2F-4552-9FD3-3DC4299057FD")]
    [ComImport()]
    [ClassInterface(ClassInterfaceType.None)]
    [ComSourceInterfaces("MSComCtl2.DUpDownEvents\0\0")]
    [DefaultMember("Value")]
    public class UpDown2Class : IUpDown, UpDown2, DUpDownEvents_Event {
        
        /// <summary>
        /// UnmanagedType.Struct marshals the argument as a VARIANT, so the buddy can be given as
        /// any object or value.
        /// </summary>
        [DispId(4)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.CompilerServices.SpecialName]
        public virtual extern void let_BuddyControl([In()] [MarshalAs(UnmanagedType.Struct)] object pvarBuddyCtl);
        
        /// <summary>
        /// PreserveSig with a void return discards the HRESULT, so a failed AboutBox call raises no
        /// exception.
        /// </summary>
        [TypeLibFunc(((short)(64)))]
        [DispId(-552)]
        [PreserveSig()]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void AboutBox();
        
        [DispId(1552)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void OLEDrag();
    }
    
    /// <summary>
    /// Repeats UpDown2Class under a different Guid, with TypeLibType 38, which lacks the FHidden
    /// bit.
    /// </summary>
    [TypeLibType(((short)(38)))]
    [Guid("603C7E80-87C2-11D1-8BE3-0000F8754DA1")]
    [ComImport()]
    [ClassInterface(ClassInterfaceType.None)]
    [ComSourceInterfaces("MSComCtl2.DUpDownEvents\0\0")]
    [DefaultMember("Value")]
    public class UpDownClass : IUpDown, UpDown, DUpDownEvents_Event {
        
        [DispId(4)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.CompilerServices.SpecialName]
        public virtual extern void let_BuddyControl([In()] [MarshalAs(UnmanagedType.Struct)] object pvarBuddyCtl);
        
        [TypeLibFunc(((short)(64)))]
        [DispId(-552)]
        [PreserveSig()]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void AboutBox();
        
        [DispId(1552)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void OLEDrag();
    }
}
