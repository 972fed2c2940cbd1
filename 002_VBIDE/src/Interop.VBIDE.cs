#pragma warning disable CS1591
#pragma warning disable CS0108

namespace VBIDE
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// ComImport with this Guid makes the runtime treat CodePanesClass as a wrapper for that COM
    /// class rather than as an ordinary managed type. TypeLibType 2 is the FCanCreate flag.
    /// ClassInterface 0 (None) stops the runtime from building a class interface of its own.
    /// DefaultMember("Item") lets late-bound and Visual Basic style callers index the object
    /// directly.
    /// </summary>
    [global::System.Reflection.DefaultMemberAttribute("Item")]
    [global::System.Runtime.InteropServices.GuidAttribute("0002E174-0000-0000-C000-000000000046")]
    [global::System.Runtime.InteropServices.TypeLibTypeAttribute(2)]
    [global::System.Runtime.InteropServices.ClassInterfaceAttribute(((short)(0)))]
    [global::System.Runtime.InteropServices.ComImportAttribute()]
    public class CodePanesClass : _CodePanes, CodePanes, global::System.Collections.IEnumerable
    {
        
        /// <summary>
        /// Item sits at DISPID 0, the COM default-value slot. The index is marshaled as a VARIANT
        /// (UnmanagedType.Struct), so the caller may pass any boxed value and the COM side decides
        /// how to interpret it. The result returns as an interface pointer inside a runtime
        /// callable wrapper. A lookup the COM side rejects comes back as an exception, not as null.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(0)]
        [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)]
        public virtual extern CodePane Item([global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] object index);

        /// <summary>
        /// DISPID -4 is the standard new-enumerator ID. The COM method hands back an IEnumVARIANT,
        /// and EnumeratorToEnumVariantMarshaler wraps it as a System.Collections.IEnumerator. That
        /// wrapping is what lets the class meet its IEnumerable base and be used in foreach.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(-4)]
        [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, " +
            "CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50" +
            "a3a")]
        public virtual extern global::System.Collections.IEnumerator GetEnumerator();
    }
    /// <summary>
    /// ComponentsClass has the same collection shape as CodePanesClass. Here TypeLibType 18
    /// combines FCanCreate (2) with FHidden (16), so type-library browsers do not list the class.
    /// Beyond lookup and enumeration, it adds Remove, Add and Import.
    /// </summary>
    [global::System.Runtime.InteropServices.GuidAttribute("BE39F3D6-1B13-11D0-887F-00A0C90F2744")]
    [global::System.Runtime.InteropServices.TypeLibTypeAttribute(18)]
    [global::System.Runtime.InteropServices.ClassInterfaceAttribute(((short)(0)))]
    [global::System.Reflection.DefaultMemberAttribute("Item")]
    [global::System.Runtime.InteropServices.ComImportAttribute()]
    public class ComponentsClass : _Components, Components, global::System.Collections.IEnumerable
    {
        
        /// <summary>
        /// TypeLibFunc 64 is FHidden. It keeps Item out of browsers but does not change how C#
        /// binds or calls it. The index and result are marshaled as in CodePanesClass.Item.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(0)]
        [global::System.Runtime.InteropServices.TypeLibFuncAttribute(((short)(64)))]
        [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)]
        public virtual extern Component Item([global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] object index);

        /// <summary>
        /// TypeLibFunc 1 is FRestricted, which marks the enumerator as off limits to macro and
        /// scripting callers in the type library. .NET still reaches it through foreach and the
        /// custom marshaler.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(-4)]
        [global::System.Runtime.InteropServices.TypeLibFuncAttribute(((short)(1)))]
        [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, " +
            "CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50" +
            "a3a")]
        public virtual extern global::System.Collections.IEnumerator GetEnumerator();

        /// <summary>
        /// The component is passed back as an interface pointer (UnmanagedType.Interface). Which
        /// objects the COM side accepts for removal is decided there, and a refusal arrives as an
        /// exception because the method returns nothing to check.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(11)]
        public virtual extern void Remove([global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)] Component Component);

        /// <summary>
        /// The vbext_ComponentType argument crosses as its underlying integer value. The new
        /// component comes back as an interface pointer, and any failure reported by the COM side
        /// becomes a managed exception.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(12)]
        [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)]
        public virtual extern Component Add([global::System.Runtime.InteropServices.InAttribute()] vbext_ComponentType ComponentType);

        /// <summary>
        /// FileName crosses as a BSTR and is opened by the COM side. Managed code does no checking
        /// of the path before the call, and the imported component is returned as an interface
        /// pointer.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(13)]
        [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)]
        public virtual extern Component Import([global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)] string FileName);
    }
    /// <summary>
    /// Events is an interface, not a class, so instances only come from other COM calls.
    /// TypeLibType 4160 is FDispatchable (4096) plus FDual (64), so its members are reachable both
    /// through IDispatch and through the interface's own table. It hands out event-source objects
    /// keyed by a project or by a command bar control.
    /// </summary>
    [global::System.Runtime.InteropServices.GuidAttribute("0002E167-0000-0000-C000-000000000046")]
    [global::System.Runtime.InteropServices.TypeLibTypeAttribute(4160)]
    [global::System.Runtime.InteropServices.ComImportAttribute()]
    public interface Events
    {
        
        /// <summary>
        /// C# requires every indexer in a type to share one name. This parameterized property is
        /// therefore the type's sole indexer, renamed with IndexerName so COM still sees
        /// ReferencesEvents. Callers write events[project], and the project is passed as an
        /// interface pointer to DISPID 202.
        /// </summary>
        [global::System.Runtime.CompilerServices.IndexerNameAttribute("ReferencesEvents")]
        [global::System.Runtime.InteropServices.DispIdAttribute(202)]
        ReferencesEvents this[[global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)] VBProject VBProject]
        {
            [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [global::System.Runtime.InteropServices.DispIdAttribute(202)]
            [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)]
            get;
        }

        /// <summary>
        /// The second parameterized property, CommandBarEvents, cannot also be an indexer because
        /// of the one-name rule. It is therefore written as an explicit get_ method with
        /// SpecialName, which marks it as a property accessor rather than an ordinary method. The
        /// control argument is marshaled as a raw IDispatch pointer instead of a typed interface.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.CompilerServices.SpecialName]
        [global::System.Runtime.InteropServices.DispIdAttribute(205)]
        [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)]
        CommandBarEvents get_CommandBarEvents([global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)] object CommandBarControl);
    }
    /// <summary>
    /// LinkedWindowsClass uses the same Item and enumerator layout as the other collection classes.
    /// Unlike ComponentsClass, its Add takes an existing Window rather than creating one. Its
    /// Remove and Add use dispatch IDs 202 and 203 instead of the 11 to 13 range seen elsewhere.
    /// </summary>
    [global::System.Runtime.InteropServices.GuidAttribute("0002E187-0000-0000-C000-000000000046")]
    [global::System.Runtime.InteropServices.TypeLibTypeAttribute(2)]
    [global::System.Runtime.InteropServices.ClassInterfaceAttribute(((short)(0)))]
    [global::System.Reflection.DefaultMemberAttribute("Item")]
    [global::System.Runtime.InteropServices.ComImportAttribute()]
    public class LinkedWindowsClass : _LinkedWindows, LinkedWindows, global::System.Collections.IEnumerable
    {
        
        /// <summary>
        /// Item returns a Window interface for a VARIANT index, marshaled the same way as the other
        /// Item members.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(0)]
        [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)]
        public virtual extern Window Item([global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] object index);

        /// <summary>
        /// This enumerator is restricted (TypeLibFunc 1) like the one in ComponentsClass, with the
        /// same IEnumVARIANT-to-IEnumerator bridge.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(-4)]
        [global::System.Runtime.InteropServices.TypeLibFuncAttribute(((short)(1)))]
        [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, " +
            "CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50" +
            "a3a")]
        public virtual extern global::System.Collections.IEnumerator GetEnumerator();

        /// <summary>
        /// Remove takes the window as an interface pointer and returns nothing, so the only signal
        /// of failure is an exception.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(202)]
        public virtual extern void Remove([global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)] Window Window);

        /// <summary>
        /// Add also returns nothing. The caller keeps its own reference to the window it passed in,
        /// and there is no returned object to confirm the link.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(203)]
        public virtual extern void Add([global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)] Window Window);
    }
    /// <summary>
    /// PropertiesClass declares only Item and enumeration, so no member of this type adds or
    /// removes properties.
    /// </summary>
    [global::System.Runtime.InteropServices.GuidAttribute("0002E18B-0000-0000-C000-000000000046")]
    [global::System.Runtime.InteropServices.TypeLibTypeAttribute(2)]
    [global::System.Runtime.InteropServices.ClassInterfaceAttribute(((short)(0)))]
    [global::System.Reflection.DefaultMemberAttribute("Item")]
    [global::System.Runtime.InteropServices.ComImportAttribute()]
    public class PropertiesClass : _Properties, Properties, global::System.Collections.IEnumerable
    {
        
        /// <summary>
        /// Item returns a Property interface. The VARIANT index is interpreted by the COM side.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(0)]
        [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)]
        public virtual extern Property Item([global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] object index);

        /// <summary>
        /// This enumerator is restricted to non-macro callers by TypeLibFunc 1 and bridged to
        /// IEnumerator by the custom marshaler.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(-4)]
        [global::System.Runtime.InteropServices.TypeLibFuncAttribute(((short)(1)))]
        [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, " +
            "CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50" +
            "a3a")]
        public virtual extern global::System.Collections.IEnumerator GetEnumerator();
    }
    /// <summary>
    /// Property is a dual, dispatchable interface (TypeLibType 4160) describing one property
    /// object. Its value can be read or written whole through Value, or with up to four indices
    /// through IndexedValue. It also links back to its owning collections and application objects.
    /// </summary>
    [global::System.Runtime.InteropServices.GuidAttribute("0002E18C-0000-0000-C000-000000000046")]
    [global::System.Runtime.InteropServices.TypeLibTypeAttribute(4160)]
    [global::System.Runtime.InteropServices.ComImportAttribute()]
    public interface Property
    {
        
        /// <summary>
        /// Value sits at DISPID 0, the default member. Both accessors marshal as a VARIANT, so the
        /// runtime type travels with the value, and a set may store any type the COM side accepts.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(0)]
        object Value
        {
            [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [global::System.Runtime.InteropServices.DispIdAttribute(0)]
            [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)]
            get;
            // The setter receives the value as an in VARIANT. Assigning null from C# sends an
            // empty VARIANT rather than a null pointer.
            [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [global::System.Runtime.InteropServices.DispIdAttribute(0)]
            [param: global::System.Runtime.InteropServices.InAttribute()]
            [param: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)]
            set;
        }

        /// <summary>
        /// IndexedValue takes four VARIANT indices, and the last three are marked Optional. As the
        /// interface's only indexer, it is renamed with IndexerName so COM still sees that name at
        /// DISPID 3. Example: prop[1, Type.Missing, Type.Missing, Type.Missing] supplies one index,
        /// and each Type.Missing is marshaled as the standard parameter-not-found VARIANT.
        /// </summary>
        [global::System.Runtime.CompilerServices.IndexerNameAttribute("IndexedValue")]
        [global::System.Runtime.InteropServices.DispIdAttribute(3)]
        object this[[global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] object Index1, [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.OptionalAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] object Index2, [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.OptionalAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] object Index3, [global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.OptionalAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] object Index4]
        {
            [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [global::System.Runtime.InteropServices.DispIdAttribute(3)]
            [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)]
            get;
            // The setter takes the same four indices. The assigned value arrives as the implicit
            // value parameter and is marshaled as a VARIANT.
            [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [global::System.Runtime.InteropServices.DispIdAttribute(3)]
            [param: global::System.Runtime.InteropServices.InAttribute()]
            [param: global::System.Runtime.InteropServices.OptionalAttribute()]
            [param: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)]
            set;
        }

        /// <summary>
        /// NumIndices is a read-only 16-bit value at DISPID 4, marshaled as a COM short.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(4)]
        short NumIndices
        {
            [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [global::System.Runtime.InteropServices.DispIdAttribute(4)]
            get;
        }

        /// <summary>
        /// Application is flagged hidden (TypeLibFunc 64), as is Parent below. This hides it from
        /// type-library browsers, but C# calls it like any other getter.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(1)]
        Application Application
        {
            [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [global::System.Runtime.InteropServices.DispIdAttribute(1)]
            [global::System.Runtime.InteropServices.TypeLibFuncAttribute(((short)(64)))]
            [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)]
            get;
        }

        /// <summary>
        /// Parent returns a Properties interface, marshaled as an interface pointer like Collection
        /// further down but read through its own DISPID 2.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(2)]
        Properties Parent
        {
            [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [global::System.Runtime.InteropServices.DispIdAttribute(2)]
            [global::System.Runtime.InteropServices.TypeLibFuncAttribute(((short)(64)))]
            [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)]
            get;
        }

        /// <summary>
        /// Name is read-only and returned as a BSTR. A null BSTR from the COM side becomes a null
        /// string.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(40)]
        string Name
        {
            [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [global::System.Runtime.InteropServices.DispIdAttribute(40)]
            [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)]
            get;
        }

        [global::System.Runtime.InteropServices.DispIdAttribute(41)]
        VBE VBE
        {
            [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [global::System.Runtime.InteropServices.DispIdAttribute(41)]
            [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)]
            get;
        }

        /// <summary>
        /// Collection also returns a Properties interface, read through DISPID 42.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(42)]
        Properties Collection
        {
            [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [global::System.Runtime.InteropServices.DispIdAttribute(42)]
            [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)]
            get;
        }

        /// <summary>
        /// Object is exchanged as a bare IUnknown pointer rather than a VARIANT. The getter's
        /// result has to be cast to a known COM interface, which makes the runtime query the object
        /// for it. The setter needs a COM-visible object or null.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(45)]
        object Object
        {
            [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [global::System.Runtime.InteropServices.DispIdAttribute(45)]
            [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.IUnknown)]
            get;
            [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [global::System.Runtime.InteropServices.DispIdAttribute(45)]
            [param: global::System.Runtime.InteropServices.InAttribute()]
            [param: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.IUnknown)]
            set;
        }
    }
    /// <summary>
    /// TypeLibType 4288 adds FNonExtensible (128) to FDispatchable and FDual, so the described
    /// members are the whole dispatch surface. Every member here is a read-only getter, and their
    /// dispatch IDs run consecutively from 1610743808 to 1610743818 in declaration order.
    /// </summary>
    [global::System.Runtime.InteropServices.GuidAttribute("0002E17E-0000-0000-C000-000000000046")]
    [global::System.Runtime.InteropServices.TypeLibTypeAttribute(4288)]
    [global::System.Runtime.InteropServices.ComImportAttribute()]
    public interface Reference
    {
        /// <summary>
        /// Collection returns the References collection interface as an interface pointer.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(1610743808)]
        References Collection
        {
            [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [global::System.Runtime.InteropServices.DispIdAttribute(1610743808)]
            [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)]
            get;
        }

        [global::System.Runtime.InteropServices.DispIdAttribute(1610743809)]
        VBE VBE
        {
            [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [global::System.Runtime.InteropServices.DispIdAttribute(1610743809)]
            [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)]
            get;
        }

        [global::System.Runtime.InteropServices.DispIdAttribute(1610743810)]
        string Name
        {
            [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [global::System.Runtime.InteropServices.DispIdAttribute(1610743810)]
            [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)]
            get;
        }

        /// <summary>
        /// Guid is a BSTR, not a System.Guid, so callers parse it themselves if they need a typed
        /// value. Its string/int/int pairing with Major and Minor matches the parameters of
        /// ReferencesClass.AddFromGuid.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(1610743811)]
        string Guid
        {
            [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [global::System.Runtime.InteropServices.DispIdAttribute(1610743811)]
            [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)]
            get;
        }

        /// <summary>
        /// Major and Minor are plain 32-bit integers with no MarshalAs, so they cross unchanged.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(1610743812)]
        int Major
        {
            [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [global::System.Runtime.InteropServices.DispIdAttribute(1610743812)]
            get;
        }

        [global::System.Runtime.InteropServices.DispIdAttribute(1610743813)]
        int Minor
        {
            [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [global::System.Runtime.InteropServices.DispIdAttribute(1610743813)]
            get;
        }

        /// <summary>
        /// FullPath is returned as a BSTR. Nothing here checks that the path exists on the managed
        /// side.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(1610743814)]
        string FullPath
        {
            [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [global::System.Runtime.InteropServices.DispIdAttribute(1610743814)]
            [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)]
            get;
        }

        /// <summary>
        /// With no MarshalAs, a bool in a COM interface maps to VARIANT_BOOL by default, as does
        /// IsBroken below.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(1610743815)]
        bool BuiltIn
        {
            [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [global::System.Runtime.InteropServices.DispIdAttribute(1610743815)]
            get;
        }

        [global::System.Runtime.InteropServices.DispIdAttribute(1610743816)]
        bool IsBroken
        {
            [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [global::System.Runtime.InteropServices.DispIdAttribute(1610743816)]
            get;
        }

        /// <summary>
        /// Type returns the vbext_RefKind enum as its integer value. A number the enum does not
        /// name still arrives unchanged as a cast enum value.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(1610743817)]
        vbext_RefKind Type
        {
            [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [global::System.Runtime.InteropServices.DispIdAttribute(1610743817)]
            get;
        }

        [global::System.Runtime.InteropServices.DispIdAttribute(1610743818)]
        string Description
        {
            [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [global::System.Runtime.InteropServices.DispIdAttribute(1610743818)]
            [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)]
            get;
        }
    }
    /// <summary>
    /// ComSourceInterfaces names _dispReferences_Events as the event source, in the null-separated,
    /// double-null-terminated string form that attribute takes. Implementing
    /// _dispReferences_Events_Event is what lets managed code subscribe with += to events the COM
    /// object raises through connection points.
    /// </summary>
    [global::System.Runtime.InteropServices.GuidAttribute("0002E17C-0000-0000-C000-000000000046")]
    [global::System.Runtime.InteropServices.TypeLibTypeAttribute(2)]
    [global::System.Runtime.InteropServices.ClassInterfaceAttribute(((short)(0)))]
    [global::System.Runtime.InteropServices.ComSourceInterfacesAttribute("VBIDE._dispReferences_Events\0\0")]
    [global::System.Reflection.DefaultMemberAttribute("Item")]
    [global::System.Runtime.InteropServices.ComImportAttribute()]
    public class ReferencesClass : _References, References, _dispReferences_Events_Event, global::System.Collections.IEnumerable
    {
        
        /// <summary>
        /// Item returns a Reference interface for a VARIANT index, whose meaning is decided by the
        /// COM side.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(0)]
        [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)]
        public virtual extern Reference Item([global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] object index);

        /// <summary>
        /// Unlike the other enumerators, this one carries no TypeLibFunc flag, but the
        /// IEnumVARIANT-to-IEnumerator bridge is the same.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(-4)]
        [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, " +
            "CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50" +
            "a3a")]
        public virtual extern global::System.Collections.IEnumerator GetEnumerator();

        /// <summary>
        /// AddFromGuid passes the GUID as a BSTR plus two 32-bit version numbers and returns the
        /// added Reference. Example: AddFromGuid(r.Guid, r.Major, r.Minor) sends the same triple
        /// read from an existing Reference r.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(1610743813)]
        [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)]
        public virtual extern Reference AddFromGuid([global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)] string Guid, [global::System.Runtime.InteropServices.InAttribute()] int Major, [global::System.Runtime.InteropServices.InAttribute()] int Minor);

        /// <summary>
        /// AddFromFile hands FileName to the COM side as a BSTR. The new Reference is returned as
        /// an interface pointer, and failures arrive as exceptions.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(1610743814)]
        [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)]
        public virtual extern Reference AddFromFile([global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)] string FileName);

        /// <summary>
        /// Remove takes the Reference as an interface pointer and returns nothing, so an exception
        /// is the only sign that removal was refused.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(1610743815)]
        public virtual extern void Remove([global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)] Reference Reference);
    }
    /// <summary>
    /// SelectedComponents is an interface with no CoClass, so C# cannot construct it, and it is
    /// only obtained from other calls. TypeLibType 4176 is FDispatchable, FDual and FHidden. It
    /// inherits IEnumerable and redeclares GetEnumerator with DISPID -4, which is what triggers the
    /// hiding warning disabled at the top.
    /// </summary>
    [global::System.Runtime.InteropServices.GuidAttribute("BE39F3D4-1B13-11D0-887F-00A0C90F2744")]
    [global::System.Runtime.InteropServices.TypeLibTypeAttribute(4176)]
    [global::System.Reflection.DefaultMemberAttribute("Item")]
    [global::System.Runtime.InteropServices.ComImportAttribute()]
    public interface SelectedComponents : global::System.Collections.IEnumerable
    {
        
        /// <summary>
        /// Unlike the collection classes, Item here takes a plain int instead of a VARIANT. Through
        /// this signature, lookup can only be by number.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(0)]
        [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)]
        Component Item([global::System.Runtime.InteropServices.InAttribute()] int index);

        [global::System.Runtime.InteropServices.DispIdAttribute(1)]
        Application Application
        {
            [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [global::System.Runtime.InteropServices.DispIdAttribute(1)]
            [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)]
            get;
        }

        /// <summary>
        /// Parent returns the VBProject interface as an interface pointer.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(2)]
        VBProject Parent
        {
            [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [global::System.Runtime.InteropServices.DispIdAttribute(2)]
            [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)]
            get;
        }

        /// <summary>
        /// Count at DISPID 10 lets callers bound a loop over Item. Whether indices start at 0 or 1
        /// is decided by the COM side, not by this declaration.
        /// </summary>
        [global::System.Runtime.InteropServices.DispIdAttribute(10)]
        int Count
        {
            [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            [global::System.Runtime.InteropServices.DispIdAttribute(10)]
            get;
        }

        /// <summary>
        /// This redeclaration hides IEnumerable.GetEnumerator, and foreach over a
        /// SelectedComponents reference binds to it. It is restricted (TypeLibFunc 1) and bridged
        /// through the same custom marshaler.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.TypeLibFuncAttribute(((short)(1)))]
        [global::System.Runtime.InteropServices.DispIdAttribute(-4)]
        [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, " +
            "CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50" +
            "a3a")]
        global::System.Collections.IEnumerator GetEnumerator();
    }
    /// <summary>
    /// VBComponentClass declares only Export, DesignerWindow and Activate directly. It has no
    /// DefaultMember and no enumeration support of its own.
    /// </summary>
    [global::System.Runtime.InteropServices.GuidAttribute("BE39F3DA-1B13-11D0-887F-00A0C90F2744")]
    [global::System.Runtime.InteropServices.TypeLibTypeAttribute(2)]
    [global::System.Runtime.InteropServices.ClassInterfaceAttribute(((short)(0)))]
    [global::System.Runtime.InteropServices.ComImportAttribute()]
    public class VBComponentClass : _VBComponent, VBComponent
    {
        /// <summary>
        /// Export sends FileName as a BSTR, and the file is written by the COM side. The method
        /// returns nothing, so a failed write shows up only as an exception.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(52)]
        public virtual extern void Export([global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)] string FileName);

        /// <summary>
        /// DesignerWindow is a method, not a property, so each use is an explicit call that returns
        /// a Window interface pointer.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(57)]
        [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)]
        public virtual extern Window DesignerWindow();

        /// <summary>
        /// Activate takes no arguments and returns nothing. Any refusal from the COM side surfaces
        /// as an exception.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(60)]
        public virtual extern void Activate();
    }
    /// <summary>
    /// VBComponentsClass declares GetEnumerator without listing IEnumerable among its bases in this
    /// declaration. C# foreach still works, because it binds to a public GetEnumerator that returns
    /// IEnumerator.
    /// </summary>
    [global::System.Runtime.InteropServices.GuidAttribute("BE39F3D7-1B13-11D0-887F-00A0C90F2744")]
    [global::System.Runtime.InteropServices.TypeLibTypeAttribute(2)]
    [global::System.Runtime.InteropServices.ClassInterfaceAttribute(((short)(0)))]
    [global::System.Reflection.DefaultMemberAttribute("Item")]
    [global::System.Runtime.InteropServices.ComImportAttribute()]
    public class VBComponentsClass : _VBComponents, VBComponents
    {
        
        /// <summary>
        /// Item takes a VARIANT index and returns a VBComponent interface pointer, marshaled like
        /// the other Item members.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(0)]
        [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)]
        public virtual extern VBComponent Item([global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Struct)] object index);

        /// <summary>
        /// This enumerator is restricted (TypeLibFunc 1) and converts the COM enumerator to
        /// IEnumerator through the custom marshaler.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(-4)]
        [global::System.Runtime.InteropServices.TypeLibFuncAttribute(((short)(1)))]
        [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, " +
            "CustomMarshalers, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50" +
            "a3a")]
        public virtual extern global::System.Collections.IEnumerator GetEnumerator();

        /// <summary>
        /// Remove passes the VBComponent as an interface pointer, and acceptance is decided by the
        /// COM side.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(11)]
        public virtual extern void Remove([global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)] VBComponent VBComponent);

        /// <summary>
        /// Add sends the vbext_ComponentType as its integer value and returns the created component
        /// as an interface pointer.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(12)]
        [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)]
        public virtual extern VBComponent Add([global::System.Runtime.InteropServices.InAttribute()] vbext_ComponentType ComponentType);

        /// <summary>
        /// Import passes FileName as a BSTR to the COM side and returns the imported component.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(13)]
        [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)]
        public virtual extern VBComponent Import([global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)] string FileName);

        /// <summary>
        /// AddCustom passes ProgId as a BSTR. The COM side resolves it and returns the resulting
        /// component, or reports failure as an exception.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(25)]
        [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)]
        public virtual extern VBComponent AddCustom([global::System.Runtime.InteropServices.InAttribute()] [global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)] string ProgId);

        /// <summary>
        /// AddMTDesigner is hidden by TypeLibFunc 64. Its index has a C# default of 0, so
        /// AddMTDesigner() sends 0. The default is compiled into each calling site, so changing it
        /// here only affects callers that are rebuilt.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(26)]
        [global::System.Runtime.InteropServices.TypeLibFuncAttribute(((short)(64)))]
        [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.Interface)]
        public virtual extern VBComponent AddMTDesigner([global::System.Runtime.InteropServices.InAttribute()] int index = 0);
    }
}
#pragma warning restore CS1591
#pragma warning restore CS0108
