/*
 * Binds two COM month-view coclasses and their enumerations into managed code. Every method is an
 * extern InternalCall, so the runtime forwards each call through COM to the registered object
 * named by the class Guid, matching the member by its DispId. Both classes implement IMonthView
 * and the DMonthViewEvents_Event source, so code written against IMonthView works with either one.
 * The enums give names to the type library's integer codes; HitTest returns MonthViewHitTestAreas.
 */
namespace MSComCtl2 {
    using System.Runtime.InteropServices;

    
    
    /// <summary>
    /// TypeLibType 54 combines FControl, FHidden, FLicensed and FCanCreate. The ComSourceInterfaces
    /// string is a null-separated list of event interfaces that ends in a double null, so here it
    /// names only DMonthViewEvents.
    /// </summary>
    [TypeLibType(((short)(54)))]
    [Guid("F1651457-356D-4CA2-989D-701606A4C828")]
    [ComImport()]
    [ClassInterface(ClassInterfaceType.None)]
    [ComSourceInterfaces("MSComCtl2.DMonthViewEvents\0\0")]
    public class MonthView2Class : IMonthView, MonthView2, DMonthViewEvents_Event {
        
        /// <summary>
        /// DispId -512 is the standard font dispatch id. let_ is the by-value property put, so
        /// assigning a font object goes through this method and not through a by-reference set_.
        /// </summary>
        [DispId(-512)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.CompilerServices.SpecialName]
        public virtual extern void let_Font([In()] [MarshalAs(UnmanagedType.Interface)] [ComAliasName("stdole.IFontDisp")] stdole.IFontDisp ppFont);
        
        /// <summary>
        /// Follows the same by-value put pattern as let_Font, but takes a picture object for the
        /// mouse icon.
        /// </summary>
        [DispId(11)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.CompilerServices.SpecialName]
        public virtual extern void let_MouseIcon([In()] [MarshalAs(UnmanagedType.Interface)] [ComAliasName("stdole.IPictureDisp")] stdole.IPictureDisp ppMouseIcon);
        
        /// <summary>
        /// This getter and set_VisibleDays share DispId 24, so together they form one property
        /// indexed by sIndex. The valid index range is decided by the control.
        /// </summary>
        [DispId(24)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.CompilerServices.SpecialName]
        public virtual extern System.DateTime get_VisibleDays([In()] short sIndex);
        
        /// <summary>
        /// Writes the date at position sIndex through the same indexed property that
        /// get_VisibleDays reads.
        /// </summary>
        [DispId(24)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.CompilerServices.SpecialName]
        public virtual extern void set_VisibleDays([In()] short sIndex, [In()] System.DateTime pdateVisibleDays);
        
        /// <summary>
        /// TypeLibFunc 64 hides the method from object browsers, and -552 is the standard about-box
        /// dispatch id. With no PreserveSig here, a failing HRESULT is raised as a COMException.
        /// </summary>
        [TypeLibFunc(((short)(64)))]
        [DispId(-552)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void AboutBox();
        
        /// <summary>
        /// The control fills Width and Height with the size it needs to show a grid of Rows by
        /// Columns months. Both values come back through out parameters instead of a return value.
        /// </summary>
        [DispId(28)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void ComputeControlSize([In()] short Rows, [In()] short Columns, out float Width, out float Height);
        
        /// <summary>
        /// Returns the area under the point (x, y) as a MonthViewHitTestAreas code, and writes the
        /// related date into Date.
        /// </summary>
        [DispId(27)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern MonthViewHitTestAreas HitTest([In()] int x, [In()] int y, out System.DateTime Date);
        
        [DispId(1552)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void OLEDrag();
        
        /// <summary>
        /// Uses DispId -550, the standard refresh dispatch id.
        /// </summary>
        [DispId(-550)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void Refresh();
    }
    
    /// <summary>
    /// Has the same members and event source as MonthView2Class but a different Guid. TypeLibType
    /// 38 is FControl, FLicensed and FCanCreate, without the FHidden bit that 54 adds.
    /// </summary>
    [TypeLibType(((short)(38)))]
    [Guid("232E456A-87C3-11D1-8BE3-0000F8754DA1")]
    [ComImport()]
    [ClassInterface(ClassInterfaceType.None)]
    [ComSourceInterfaces("MSComCtl2.DMonthViewEvents\0\0")]
    public class MonthViewClass : IMonthView, MonthView, DMonthViewEvents_Event {
        
        [DispId(-512)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.CompilerServices.SpecialName]
        public virtual extern void let_Font([In()] [MarshalAs(UnmanagedType.Interface)] [ComAliasName("stdole.IFontDisp")] stdole.IFontDisp ppFont);
        
        [DispId(11)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.CompilerServices.SpecialName]
        public virtual extern void let_MouseIcon([In()] [MarshalAs(UnmanagedType.Interface)] [ComAliasName("stdole.IPictureDisp")] stdole.IPictureDisp ppMouseIcon);
        
        [DispId(24)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.CompilerServices.SpecialName]
        public virtual extern System.DateTime get_VisibleDays([In()] short sIndex);
        
        [DispId(24)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.CompilerServices.SpecialName]
        public virtual extern void set_VisibleDays([In()] short sIndex, [In()] System.DateTime pdateVisibleDays);
        
        [TypeLibFunc(((short)(64)))]
        [DispId(-552)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void AboutBox();
        
        [DispId(28)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void ComputeControlSize([In()] short Rows, [In()] short Columns, out float Width, out float Height);
        
        [DispId(27)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern MonthViewHitTestAreas HitTest([In()] int x, [In()] int y, out System.DateTime Date);
        
        [DispId(1552)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void OLEDrag();
        
        [DispId(-550)]
        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        public virtual extern void Refresh();
    }
    
    /// <summary>
    /// Codes 0 to 15 run consecutively. cc2Custom jumps to 99, so code must not assume the values
    /// are contiguous.
    /// </summary>
    [Guid("79311D2F-87C0-11D1-8BE3-0000F8754DA1")]
    public enum MousePointerConstants {
        
        cc2Default = 0,
        
        cc2Arrow = 1,
        
        cc2Cross = 2,
        
        cc2IBeam = 3,
        
        cc2Icon = 4,
        
        cc2Size = 5,
        
        cc2SizeNESW = 6,
        
        cc2SizeNS = 7,
        
        cc2SizeNWSE = 8,
        
        cc2SizeEW = 9,
        
        cc2UpArrow = 10,
        
        cc2Hourglass = 11,
        
        cc2NoDrop = 12,
        
        cc2ArrowHourglass = 13,
        
        cc2ArrowQuestion = 14,
        
        cc2SizeAll = 15,
        
        cc2Custom = 99,
    }
    
    [Guid("603C7E7D-87C2-11D1-8BE3-0000F8754DA1")]
    public enum OrientationConstants {
        
        cc2OrientationVertical = 0,
        
        cc2OrientationHorizontal = 1,
    }
    
    [Guid("D8898461-742F-11CF-8AEA-00AA00C00905")]
    public enum OLEDropConstants {
        
        cc2OLEDropNone = 0,
        
        cc2OLEDropManual = 1,
    }
    
    /// <summary>
    /// The three small codes run 0, 1, 2, while the scroll code sits alone in the sign bit.
    /// </summary>
    [Guid("D8898463-742F-11CF-8AEA-00AA00C00905")]
    public enum OLEDropEffectConstants {
        
        cc2OLEDropEffectNone = 0,
        
        cc2OLEDropEffectCopy = 1,
        
        cc2OLEDropEffectMove = 2,
        
        /// <summary>
        /// Equals Int32.MinValue, that is 0x80000000, the high bit alone, so it shares no bits with
        /// the copy or move codes.
        /// </summary>
        cc2OLEDropEffectScroll = -2147483648,
    }
    
    /// <summary>
    /// Codes run without gaps from 0 to 12. mvwNoWhere (6) separates the calendar-area codes from
    /// the title-area codes.
    /// </summary>
    [Guid("232E4568-87C3-11D1-8BE3-0000F8754DA1")]
    public enum MonthViewHitTestAreas {
        
        mvwCalendarBack = 0,
        
        mvwCalendarDate = 1,
        
        mvwCalendarDateNext = 2,
        
        mvwCalendarDatePrev = 3,
        
        mvwCalendarDay = 4,
        
        mvwCalendarWeekNum = 5,
        
        mvwNoWhere = 6,
        
        mvwTitleBack = 7,
        
        mvwTitleBtnNext = 8,
        
        mvwTitleBtnPrev = 9,
        
        mvwTitleMonth = 10,
        
        mvwTitleYear = 11,
        
        mvwTodayLink = 12,
    }
}
