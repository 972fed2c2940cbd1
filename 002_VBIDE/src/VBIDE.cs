/*
 * Declares managed views of a COM object model of projects, components, references, windows and
 * properties, so .NET code can call the native collections through runtime-generated wrappers.
 * Several collections pair a hidden "_Old" base with a newer interface that repeats its members,
 * and several have an outer interface with the same GUID for callers to cast to. Calls on the
 * ComImport interfaces reach the native object either through its vtable, in declaration order, or
 * through IDispatch by DispId, so both must stay aligned with the type library. Event interfaces,
 * delegates and enums carry callbacks and the numeric codes passed to Add.
 */
using System;
using System.Collections;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.CustomMarshalers;

namespace VBIDE
{
    /// <summary>
    /// Dual interface: early-bound calls use the vtable slot that matches each member's position,
    /// and late-bound callers use the DispIds. Moving a member therefore sends early-bound calls to
    /// the wrong native method. IEnumerable lets foreach walk the collection through GetEnumerator.
    /// </summary>
    [ComImport()]
    [Guid("0002E161-0000-0000-C000-000000000046")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    [DefaultMember("Item")]
    public interface _Components : IEnumerable
    {
        /// <summary>
        /// DispId 0 makes Item the dispatch default member, matching DefaultMember("Item").
        /// Whatever object the caller passes as index is converted to a VARIANT before the call.
        /// </summary>
        [DispId(0)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        Component Item([In] [MarshalAs(UnmanagedType.Struct)] object index);

        /// <summary>
        /// DispId -4 is the standard new-enumerator id. The custom marshaler wraps the native
        /// IEnumVARIANT that comes back as an IEnumerator so foreach works, and FRestricted keeps
        /// the method from macro-language callers.
        /// </summary>
        [TypeLibFunc(TypeLibFuncFlags.FRestricted)]
        [DispId(-4)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalTypeRef=typeof (EnumeratorToEnumVariantMarshaler))]
        IEnumerator GetEnumerator();

        /// <summary>
        /// PreserveSig is not set, so a failing HRESULT from the native side surfaces as a
        /// COMException rather than a return value. This holds for every ComImport method here
        /// without PreserveSig.
        /// </summary>
        [DispId(11)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Remove([In] [MarshalAs(UnmanagedType.Interface)] Component Component);
        /// <summary>
        /// The enum is sent as its underlying int; for example, vbext_ct_ClassModule goes out as 2.
        /// </summary>
        [DispId(12)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        Component Add([In] vbext_ComponentType ComponentType);
        /// <summary>
        /// FileName travels as a BSTR, and the resulting object comes back wrapped as Component.
        /// </summary>
        [DispId(13)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        Component Import([In] [MarshalAs(UnmanagedType.BStr)] string FileName);
    }
    /// <summary>
    /// Same Item and enumerator pattern as _Components, but over Window objects. Dispatch clients
    /// find Remove and Add only by DispIds 202 and 203.
    /// </summary>
    [ComImport()]
    [Guid("0002E16C-0000-0000-C000-000000000046")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    [DefaultMember("Item")]
    public interface _LinkedWindows : IEnumerable
    {
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0)]
        [return: MarshalAs(UnmanagedType.Interface)]
        Window Item([In] [MarshalAs(UnmanagedType.Struct)] object index);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [TypeLibFunc(TypeLibFuncFlags.FRestricted)]
        [DispId(-4)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalTypeRef=typeof (EnumeratorToEnumVariantMarshaler))]
        IEnumerator GetEnumerator();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(202)]
        void Remove([In] [MarshalAs(UnmanagedType.Interface)] Window Window);
        [DispId(203)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Add([In] [MarshalAs(UnmanagedType.Interface)] Window Window);
    }
    /// <summary>
    /// Only lookup by VARIANT index and enumeration are declared, so this interface offers no way
    /// to add or remove properties.
    /// </summary>
    [ComImport()]
    [Guid("0002E188-0000-0000-C000-000000000046")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    [DefaultMember("Item")]
    public interface _Properties : IEnumerable
    {
        [DispId(0)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        Property Item([In] [MarshalAs(UnmanagedType.Struct)] object index);

        [TypeLibFunc(TypeLibFuncFlags.FRestricted)]
        [DispId(-4)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalTypeRef=typeof (EnumeratorToEnumVariantMarshaler))]
        IEnumerator GetEnumerator();
    }
    /// <summary>
    /// FNonExtensible states that the dispatch implementation exposes only the listed members, so
    /// late-bound calls to other names fail at run time.
    /// </summary>
    [DefaultMember("Item")]
    [ComImport()]
    [Guid("0002E17A-0000-0000-C000-000000000046")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface _References : IEnumerable
    {
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0)]
        [return: MarshalAs(UnmanagedType.Interface)]
        Reference Item([In] [MarshalAs(UnmanagedType.Struct)] object index);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalTypeRef=typeof (EnumeratorToEnumVariantMarshaler))]
        [DispId(-4)]      
        IEnumerator GetEnumerator();
        
        /// <summary>
        /// These DispIds must equal the ids the type library assigns. AddFromGuid sends the Guid
        /// text as a BSTR, with Major and Minor as plain 32-bit ints.
        /// </summary>
        [DispId(1610743813)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        Reference AddFromGuid([In] [MarshalAs(UnmanagedType.BStr)] string Guid, [In] int Major, [In] int Minor);
        [DispId(1610743814)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        Reference AddFromFile([In] [MarshalAs(UnmanagedType.BStr)] string FileName);
        /// <summary>
        /// Takes the Reference wrapper and passes it to the native side as its interface pointer.
        /// </summary>
        [DispId(1610743815)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Remove([In] [MarshalAs(UnmanagedType.Interface)] Reference Reference);
    }
    /// <summary>
    /// Repeats the three members of _VBComponent_Old with the same order and DispIds. A ComImport
    /// interface's vtable holds only the members it declares itself, not inherited ones, so the
    /// repeated slots are what early-bound calls use.
    /// </summary>
    [Guid("EEE00921-E393-11D1-BB03-00C04FB6C4A6")]
    [ComImport()]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface _VBComponent : _VBComponent_Old
    {
        [DispId(52)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Export([In] [MarshalAs(UnmanagedType.BStr)] string FileName);
        /// <summary>
        /// Declared as a method rather than a property, so callers write DesignerWindow() and
        /// receive a Window wrapper.
        /// </summary>
        [DispId(57)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        Window DesignerWindow();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(60)]
        void Activate();
    }
    /// <summary>
    /// Its GUID differs from _VBComponent's, so casting a native object to each one issues
    /// QueryInterface for a different IID.
    /// </summary>
    [Guid("0002E164-0000-0000-C000-000000000046")]
    [ComImport()]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface _VBComponent_Old
    {
        [DispId(52)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Export([In] [MarshalAs(UnmanagedType.BStr)] string FileName);
        [DispId(57)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        Window DesignerWindow();
        [DispId(60)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Activate();
    }
    /// <summary>
    /// Repeats the five members of _VBComponents_Old in the same order and then adds AddCustom and
    /// AddMTDesigner. This keeps the earlier slots where holders of the old interface expect them.
    /// </summary>
    [DefaultMember("Item")]
    [Guid("EEE0091C-E393-11D1-BB03-00C04FB6C4A6")]
    [ComImport()]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface _VBComponents : _VBComponents_Old
    {
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0)]
        [return: MarshalAs(UnmanagedType.Interface)]
        VBComponent Item([In] [MarshalAs(UnmanagedType.Struct)] object index);

        [DispId(-4)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalTypeRef=typeof (EnumeratorToEnumVariantMarshaler))]
        [TypeLibFunc(TypeLibFuncFlags.FRestricted)]
        IEnumerator GetEnumerator();

        [DispId(11)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Remove([In] [MarshalAs(UnmanagedType.Interface)] VBComponent VBComponent);
        [DispId(12)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        VBComponent Add([In] vbext_ComponentType ComponentType);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(13)]
        [return: MarshalAs(UnmanagedType.Interface)]
        VBComponent Import([In] [MarshalAs(UnmanagedType.BStr)] string FileName);
        /// <summary>
        /// ProgId is sent as a BSTR, and the created component comes back wrapped as VBComponent.
        /// </summary>
        [DispId(25)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        VBComponent AddCustom([In] [MarshalAs(UnmanagedType.BStr)] string ProgId);
        /// <summary>
        /// The default value lets C# callers write AddMTDesigner(), and the compiler then passes 0.
        /// FHidden keeps the method out of object browsers.
        /// </summary>
        [DispId(26)]
        [TypeLibFunc(TypeLibFuncFlags.FHidden)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        VBComponent AddMTDesigner([In] int index = 0);
    }
    [Guid("0002E162-0000-0000-C000-000000000046")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    [DefaultMember("Item")]
    [ComImport()]
    public interface _VBComponents_Old : IEnumerable
    {
        [DispId(0)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        VBComponent Item([In] [MarshalAs(UnmanagedType.Struct)] object index);
        [TypeLibFunc(TypeLibFuncFlags.FRestricted)]
        [DispId(-4)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalTypeRef=typeof (EnumeratorToEnumVariantMarshaler))]
        IEnumerator GetEnumerator();

        [DispId(11)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Remove([In] [MarshalAs(UnmanagedType.Interface)] VBComponent VBComponent);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(12)]
        [return: MarshalAs(UnmanagedType.Interface)]
        VBComponent Add([In] vbext_ComponentType ComponentType);
        [DispId(13)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        VBComponent Import([In] [MarshalAs(UnmanagedType.BStr)] string FileName);
    }
    /// <summary>
    /// _VBProject_Old declares no members, so SaveAs and MakeCompiledFile are the only calls this
    /// interface carries.
    /// </summary>
    [ComImport()]
    [Guid("EEE00915-E393-11D1-BB03-00C04FB6C4A6")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface _VBProject : _VBProject_Old
    {
        [DispId(138)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void SaveAs([In] [MarshalAs(UnmanagedType.BStr)] string FileName);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(139)]
        void MakeCompiledFile();
    }
    /// <summary>
    /// Repeats Item and GetEnumerator from _VBProjects_Old before adding Add, Remove and Open, so
    /// the first two slots line up with the old interface.
    /// </summary>
    [ComImport()]
    [DefaultMember("Item")]
    [Guid("EEE00919-E393-11D1-BB03-00C04FB6C4A6")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface _VBProjects : _VBProjects_Old
    {
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0)]
        [return: MarshalAs(UnmanagedType.Interface)]
        VBProject Item([In] [MarshalAs(UnmanagedType.Struct)] object index);
        [TypeLibFunc(TypeLibFuncFlags.FRestricted)]
        [DispId(-4)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalTypeRef=typeof (EnumeratorToEnumVariantMarshaler))]
        [MethodImpl(MethodImplOptions.InternalCall)]
        IEnumerator GetEnumerator();
        /// <summary>
        /// Type is sent as its int value; for example, vbext_pt_StandAlone goes out as 101.
        /// </summary>
        [DispId(137)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        VBProject Add([In] vbext_ProjectType Type);
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(138)]
        void Remove([In] [MarshalAs(UnmanagedType.Interface)] VBProject lpc);
        /// <summary>
        /// bstrPath is passed as a BSTR, and the opened project comes back wrapped as VBProject.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        [DispId(139)]
        VBProject Open([In] [MarshalAs(UnmanagedType.BStr)] string bstrPath);
    }
    [Guid("0002E165-0000-0000-C000-000000000046")]
    [DefaultMember("Item")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    [ComImport()]
    public interface _VBProjects_Old : IEnumerable
    {
        [DispId(0)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        VBProject Item([In] [MarshalAs(UnmanagedType.Struct)] object index);
        [DispId(-4)]
        [TypeLibFunc(TypeLibFuncFlags.FRestricted)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalTypeRef=typeof (EnumeratorToEnumVariantMarshaler))]
        IEnumerator GetEnumerator();
    }
    /// <summary>
    /// Item and GetEnumerator are redeclared with new, so this interface has its own slots for them
    /// and the inherited versions are hidden from C# callers. Both keep DispIds 0 and -4.
    /// </summary>
    [DefaultMember("Item")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    [Guid("F57B7ED0-D8AB-11D1-85DF-00C04F98F42C")]
    [ComImport()]
    public interface _Windows : _Windows_old
    {
        [DispId(0)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        new Window Item([In] [MarshalAs(UnmanagedType.Struct)] object index);
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalTypeRef=typeof (EnumeratorToEnumVariantMarshaler))]
        [DispId(-4)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [TypeLibFunc(TypeLibFuncFlags.FRestricted)]
        new IEnumerator GetEnumerator();

        /// <summary>
        /// DocObj is in/out and marshaled as IDispatch: the caller passes a variable and reads back
        /// whatever object the native side writes into it. The call itself returns a Window
        /// wrapper.
        /// </summary>
        [DispId(300)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        Window CreateToolWindow([In] [MarshalAs(UnmanagedType.Interface)] AddIn AddInInst, [In] [MarshalAs(UnmanagedType.BStr)] string ProgId, [In] [MarshalAs(UnmanagedType.BStr)] string Caption, [In] [MarshalAs(UnmanagedType.BStr)] string GuidPosition, [In] [MarshalAs(UnmanagedType.IDispatch)] [Out] ref object DocObj);
    }
    [Guid("0002E16A-0000-0000-C000-000000000046")]
    [DefaultMember("Item")]
    [ComImport()]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface _Windows_old : IEnumerable
    {
        [DispId(0)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        Window Item([In] [MarshalAs(UnmanagedType.Struct)] object index);
        [DispId(-4)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalTypeRef=typeof (EnumeratorToEnumVariantMarshaler))]
        [TypeLibFunc(TypeLibFuncFlags.FRestricted)]
        IEnumerator GetEnumerator();
    }
    /// <summary>
    /// Pure dispinterface: calls arrive through IDispatch::Invoke by DispId, so member order does
    /// not matter here, but DispId 1 must match the event source.
    /// </summary>
    [Guid("0002E131-0000-0000-C000-000000000046")]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [ComImport()]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    public interface _dispCommandBarControlEvents
    {
        /// <summary>
        /// handled and CancelDefault are marshaled in both directions, so values a sink sets are
        /// copied back to the object that raised the event.
        /// </summary>
        [DispId(1)]
        [PreserveSig]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void Click([In] [MarshalAs(UnmanagedType.IDispatch)] object CommandBarControl, [In] [Out] ref bool handled, [In] [Out] ref bool CancelDefault);
    }
    /// <summary>
    /// A sink of this dispinterface is matched on DispId 1 for ItemAdded and DispId 2 for
    /// ItemRemoved.
    /// </summary>
    [Guid("0002E118-0000-0000-C000-000000000046")]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    [ComImport()]
    public interface _dispReferencesEvents
    {
        [PreserveSig]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(1)]
        void ItemAdded([In] [MarshalAs(UnmanagedType.Interface)] Reference Reference);
        [PreserveSig]
        [DispId(2)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void ItemRemoved([In] [MarshalAs(UnmanagedType.Interface)] Reference Reference);
    }
    /// <summary>
    /// ComVisible(false) keeps these delegates out of any exported type library. Their parameter
    /// lists mirror the dispinterface methods one to one, so the arguments line up unchanged.
    /// </summary>
    [ComVisible(false)]
    public delegate void _dispCommandBarControlEvents_ClickEventHandler([In] [MarshalAs(UnmanagedType.IDispatch)] object CommandBarControl, [In] [Out] ref bool handled, [In] [Out] ref bool CancelDefault);
    [ComVisible(false)]
    public delegate void _dispReferencesEvents_ItemAddedEventHandler([In] [MarshalAs(UnmanagedType.Interface)] Reference Reference);
    [ComVisible(false)]
    public delegate void _dispReferencesEvents_ItemRemovedEventHandler([In] [MarshalAs(UnmanagedType.Interface)] Reference Reference);

    /// <summary>
    /// Carries the same GUID as _Components, so a cast of a native object to it queries that IID.
    /// CoClass lets C# code write new Components(), which creates ComponentsClass.
    /// </summary>
    [ComImport()]
    [Guid("0002E161-0000-0000-C000-000000000046")]
    [CoClass(typeof(ComponentsClass))]
    public interface Components : _Components
    {
    }
    [ComImport()]
    [Guid("0002E16C-0000-0000-C000-000000000046")]
    [CoClass(typeof(LinkedWindowsClass))]
    public interface LinkedWindows : _LinkedWindows
    {
    }
    [ComImport()]
    [Guid("0002E188-0000-0000-C000-000000000046")]
    [CoClass(typeof(PropertiesClass))]
    public interface Properties : _Properties
    {
    }
    /// <summary>
    /// Combines the _References calls with _dispReferences_Events_Event, which declares no members,
    /// so this interface exposes no events.
    /// </summary>
    [ComImport()]
    [Guid("0002E17A-0000-0000-C000-000000000046")]
    [CoClass(typeof(ReferencesClass))]
    public interface References : _References, _dispReferences_Events_Event
    {
    }
    [ComImport()]
    [Guid("EEE00921-E393-11D1-BB03-00C04FB6C4A6")]
    [CoClass(typeof(VBComponentClass))]
    public interface VBComponent : _VBComponent
    {
    }
    [ComImport()]
    [Guid("EEE0091C-E393-11D1-BB03-00C04FB6C4A6")]
    [CoClass(typeof(VBComponentsClass))]
    public interface VBComponents : _VBComponents
    {
    }
    /// <summary>
    /// Unlike its neighbours it has no CoClass, so new VBProject() does not compile. Instances come
    /// from calls such as _VBProjects.Add or Open.
    /// </summary>
    [ComImport()]
    [Guid("EEE00915-E393-11D1-BB03-00C04FB6C4A6")]
    public interface VBProject : _VBProject
    {
    }
    /// <summary>
    /// Without ComImport, the runtime treats this as an ordinary managed interface rather than a
    /// wrapper over a native one.
    /// </summary>
    [DefaultMember("Item")]
    public interface _CodePanes : IEnumerable
    {
        [DispId(0)]
        CodePane Item([In] [MarshalAs(UnmanagedType.Struct)] object index);

        [DispId(-4)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalTypeRef=typeof (EnumeratorToEnumVariantMarshaler))]
        IEnumerator GetEnumerator();
    }
    public interface CodePanes : _CodePanes
    {
    }
    /// <summary>
    /// This and the next five interfaces declare no members. They serve as parameter, return or
    /// base types in the interfaces above, so code can hold and pass these objects but cannot call
    /// anything through these types.
    /// </summary>
    public interface _VBProject_Old
    {
    }
    public interface CodePane
    {
    }
    public interface Window
    {
    }
    public interface Component
    {
    }
    public interface AddIn
    {
    }
    public interface Application
    {
    }
    /// <summary>
    /// The Guid makes a cast of a native object to VBE query that IID, while the Application base
    /// adds no members.
    /// </summary>
    [ComImport()]
    [Guid("0002E166-0000-0000-C000-000000000046")]
    public interface VBE : Application
    {
    }
    public interface _dispReferences_Events_Event
    {
    }
    /// <summary>
    /// Managed event surface for the references events. ItemAdded and ItemRemoved use the delegates
    /// that mirror the dispinterface methods, so C# code can subscribe with +=.
    /// </summary>
    [ComVisible(false)]
    public interface _dispReferencesEvents_Event
    {
        event _dispReferencesEvents_ItemAddedEventHandler ItemAdded;
        event _dispReferencesEvents_ItemRemovedEventHandler ItemRemoved;
    }
    public interface ReferencesEvents : _dispReferencesEvents_Event
    {
    }
    [ComVisible(false)]
    public interface _dispCommandBarControlEvents_Event
    {
        /// <summary>
        /// A handler can set handled and CancelDefault, and when a multicast delegate is invoked,
        /// each later handler sees the values set before it.
        /// </summary>
        event _dispCommandBarControlEvents_ClickEventHandler Click;
    }
    public interface CommandBarEvents : _dispCommandBarControlEvents_Event
    {
    }
    /// <summary>
    /// Values are passed unchanged as the ComponentType argument of Add, so they must equal the
    /// native codes. The gaps at 11 and 100 are part of those codes, so renumbering breaks Add.
    /// </summary>
    public enum vbext_ComponentType
    {
        vbext_ct_StdModule = 1,
        vbext_ct_ClassModule = 2,
        vbext_ct_MSForm = 3,
        vbext_ct_ActiveXDesigner = 11,
        vbext_ct_Document = 100
    }
    /// <summary>
    /// Passed to _VBProjects.Add. Because the values start at 100, default(vbext_ProjectType) is 0,
    /// which names no member.
    /// </summary>
    public enum vbext_ProjectType
    {
        vbext_pt_HostProject = 100,
        vbext_pt_StandAlone = 101
    }
    /// <summary>
    /// Starts at 0, so default(vbext_RefKind) is vbext_rk_TypeLib. Both values must stay fixed to
    /// match the native codes.
    /// </summary>
    public enum vbext_RefKind
    {
        vbext_rk_TypeLib = 0,
        vbext_rk_Project = 1
    }
}
