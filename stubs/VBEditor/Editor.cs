// Stand-in for the VBA editor, the host program that an add-in drives through the VBIDE
// interfaces (inside the application that embeds it, reached through COM, which is not here).
// Plain managed classes implement those interfaces over in-memory state; each called member does
// its work on that state. Where the editor would compile, the stand-in does the plainest thing
// that lets the caller go on. Members that no caller uses throw NotSupportedException.
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using VBIDE;

namespace VBEditor
{
    public class ItemList<T> : IEnumerable
    {
        protected readonly List<T> items = new List<T>();

        // Item takes a 1-based number, or a name where the item has one.
        public T Item(object index)
        {
            string name = index as string;
            if (name == null)
            {
                return items[Convert.ToInt32(index) - 1];
            }
            foreach (T item in items)
            {
                if (item.ToString() == name)
                {
                    return item;
                }
            }
            // An unknown name throws ArgumentException here, whereas the editor raises a COM
            // error, which .NET sees as COMException.
            throw new ArgumentException("no item named " + name);
        }

        public IEnumerator GetEnumerator()
        {
            return items.ToList().GetEnumerator();
        }

        public int Count
        {
            get { return items.Count; }
        }
    }

    public class Editor : VBE
    {
        private readonly ProjectList projects;
        private readonly WindowList windows = new WindowList();
        private readonly EditorEvents events = new EditorEvents();
        private readonly CodePaneList code_panes = new CodePaneList();
        private readonly Selection selection;
        private readonly WindowLinks linked_windows = new WindowLinks();

        public Editor()
        {
            projects = new ProjectList(this);
            selection = new Selection(this);
        }

        public _VBProjects VBProjects { get { return projects; } }
        public _Windows Windows { get { return windows; } }
        public Events Events { get { return events; } }
        public CodePanes CodePanes { get { return code_panes; } }
        public SelectedComponents SelectedComponents { get { return selection; } }
        public LinkedWindows LinkedWindows { get { return linked_windows; } }

        public VBComponents VBComponents(VBProject project) { return ((Project)project).components; }
        public _Components Components(VBProject project) { return new ComponentList(((Project)project).components); }
        public References References(VBProject project) { return ((Project)project).references; }
        public Properties Properties(VBComponent component) { return ((Module)component).properties; }

        internal void activate(Module module)
        {
            selection.select(module);
            code_panes.open(module);
        }

        internal Window add_window(string caption)
        {
            return windows.add(caption);
        }
    }

    public class Project : VBProject
    {
        internal string name;
        internal readonly ModuleList components;
        internal readonly ReferenceList references;
        internal readonly ProjectEvents reference_events = new ProjectEvents();

        internal Project(Editor editor, string name)
        {
            this.name = name;
            components = new ModuleList(editor, this);
            references = new ReferenceList(this);
        }

        // A project file is its modules one after another, each as Export writes it.
        public void SaveAs(string FileName)
        {
            File.WriteAllText(FileName, string.Concat(components.Cast<Module>().Select(module => module.code)));
        }

        // Nothing here compiles VBA: the project is left as it is.
        public void MakeCompiledFile()
        {
        }

        public override string ToString()
        {
            return name;
        }
    }

    public class ProjectList : ItemList<VBProject>, _VBProjects
    {
        private readonly Editor editor;

        internal ProjectList(Editor editor)
        {
            this.editor = editor;
        }

        public VBProject Add(vbext_ProjectType Type)
        {
            Project project = new Project(editor, "VBAProject" + (items.Count + 1));
            items.Add(project);
            return project;
        }

        public void Remove(VBProject lpc)
        {
            items.Remove(lpc);
        }

        public VBProject Open(string bstrPath)
        {
            Project project = new Project(editor, Path.GetFileNameWithoutExtension(bstrPath));
            string[] parts = File.ReadAllText(bstrPath).Split(new[] { Module.NAME_ATTRIBUTE }, StringSplitOptions.RemoveEmptyEntries);
            foreach (string part in parts)
            {
                // Every module comes back as a standard module, so a class module saved in the
                // file loses its type here, whereas the editor keeps each component's type.
                project.components.add(vbext_ComponentType.vbext_ct_StdModule, Module.NAME_ATTRIBUTE + part);
            }
            items.Add(project);
            return project;
        }
    }

    public class Module : VBComponent, Component
    {
        internal const string NAME_ATTRIBUTE = "Attribute VB_Name = \"";
        internal string code;
        internal readonly vbext_ComponentType type;
        internal readonly Project project;
        internal readonly PropertyList properties = new PropertyList();
        private readonly Editor editor;
        private Window designer_window = null;

        internal Module(Editor editor, Project project, vbext_ComponentType type, string code)
        {
            this.editor = editor;
            this.project = project;
            this.type = type;
            this.code = code;
            properties.add("Name", () => ToString(), value => rename((string)value));
            properties.add("Lines", () => lines(), null, index => lines()[index - 1], (index, value) =>
            {
                string[] all = lines();
                all[index - 1] = (string)value;
                this.code = string.Join(Environment.NewLine, all);
            });
        }

        private string[] lines()
        {
            return code.Split(new[] { Environment.NewLine, "\n" }, StringSplitOptions.None);
        }

        private void rename(string name)
        {
            code = code.Replace(NAME_ATTRIBUTE + ToString() + "\"", NAME_ATTRIBUTE + name + "\"");
        }

        public void Export(string FileName)
        {
            File.WriteAllText(FileName, code);
        }

        public Window DesignerWindow()
        {
            if (designer_window == null)
            {
                designer_window = editor.add_window(ToString() + " (designer)");
            }
            return designer_window;
        }

        public void Activate()
        {
            editor.activate(this);
        }

        // The name is the one the module's VB_Name attribute gives.
        public override string ToString()
        {
            int start = code.IndexOf(NAME_ATTRIBUTE, StringComparison.Ordinal);
            if (start < 0)
            {
                return "";
            }
            start += NAME_ATTRIBUTE.Length;
            return code.Substring(start, code.IndexOf('"', start) - start);
        }
    }

    public class ModuleList : ItemList<VBComponent>, VBComponents
    {
        private readonly Editor editor;
        private readonly Project project;

        internal ModuleList(Editor editor, Project project)
        {
            this.editor = editor;
            this.project = project;
        }

        internal Module add(vbext_ComponentType type, string code)
        {
            Module module = new Module(editor, project, type, code);
            items.Add(module);
            return module;
        }

        public VBComponent Add(vbext_ComponentType ComponentType)
        {
            string prefix = ComponentType == vbext_ComponentType.vbext_ct_ClassModule ? "Class"
                          : ComponentType == vbext_ComponentType.vbext_ct_MSForm ? "UserForm" : "Module";
            int number = 1;
            while (items.Any(item => item.ToString() == prefix + number))
            {
                number++;
            }
            return add(ComponentType, Module.NAME_ATTRIBUTE + prefix + number + "\"" + Environment.NewLine);
        }

        // The module's type follows the file's extension, as the editor's own export names it.
        public VBComponent Import(string FileName)
        {
            string extension = Path.GetExtension(FileName).ToLowerInvariant();
            vbext_ComponentType type = extension == ".cls" ? vbext_ComponentType.vbext_ct_ClassModule
                                     : extension == ".frm" ? vbext_ComponentType.vbext_ct_MSForm : vbext_ComponentType.vbext_ct_StdModule;
            return add(type, File.ReadAllText(FileName));
        }

        public void Remove(VBComponent VBComponent)
        {
            items.Remove(VBComponent);
        }

        public VBComponent AddCustom(string ProgId) { throw new NotSupportedException(); }
        public VBComponent AddMTDesigner(int index) { throw new NotSupportedException(); }
    }

    // The older Components collection: the same modules, seen as Component.
    public class ComponentList : _Components
    {
        private readonly ModuleList modules;

        internal ComponentList(ModuleList modules)
        {
            this.modules = modules;
        }

        public Component Item(object index) { return (Component)modules.Item(index); }
        public IEnumerator GetEnumerator() { return modules.GetEnumerator(); }
        public void Remove(Component Component) { modules.Remove((VBComponent)Component); }
        public Component Add(vbext_ComponentType ComponentType) { return (Component)modules.Add(ComponentType); }
        public Component Import(string FileName) { return (Component)modules.Import(FileName); }
    }

    public class Selection : ItemList<Component>, SelectedComponents
    {
        private readonly Editor editor;

        internal Selection(Editor editor)
        {
            this.editor = editor;
        }

        internal void select(Module module)
        {
            items.Clear();
            items.Add(module);
        }

        public Component Item(int index) { return Item((object)index); }
        public Application Application { get { return editor; } }
        public VBProject Parent { get { return items.Count == 0 ? null : ((Module)items[0]).project; } }
    }

    public class Pane : CodePane
    {
        internal readonly Module module;

        internal Pane(Module module)
        {
            this.module = module;
        }

        public override string ToString()
        {
            return module.ToString();
        }
    }

    public class CodePaneList : ItemList<CodePane>, CodePanes
    {
        internal void open(Module module)
        {
            if (!items.Any(pane => ((Pane)pane).module == module))
            {
                items.Add(new Pane(module));
            }
        }
    }

    public class EditorWindow : Window
    {
        private readonly string caption;

        internal EditorWindow(string caption)
        {
            this.caption = caption;
        }

        public override string ToString()
        {
            return caption;
        }
    }

    public class WindowList : ItemList<Window>, _Windows
    {
        internal Window add(string caption)
        {
            Window window = new EditorWindow(caption);
            items.Add(window);
            return window;
        }

        // DocObj gets a new object of the class whose ProgId attribute, or else full name, is ProgId.
        public Window CreateToolWindow(AddIn AddInInst, string ProgId, string Caption, string GuidPosition, ref object DocObj)
        {
            // AddInInst and GuidPosition take no part here, and the class is found among the
            // loaded assemblies with no COM registration. The editor instead makes the window for
            // that add-in, keyed by that GUID.
            Type type = AppDomain.CurrentDomain.GetAssemblies().SelectMany(assembly => assembly.GetTypes())
                .FirstOrDefault(candidate => candidate.FullName == ProgId || candidate.GetCustomAttributes(typeof(System.Runtime.InteropServices.ProgIdAttribute), false)
                    .Cast<System.Runtime.InteropServices.ProgIdAttribute>().Any(attribute => attribute.Value == ProgId));
            if (type == null)
            {
                throw new ArgumentException("no class for " + ProgId);
            }
            DocObj = Activator.CreateInstance(type);
            return add(Caption);
        }
    }

    public class WindowLinks : ItemList<Window>, LinkedWindows
    {
        public void Add(Window Window) { items.Add(Window); }
        public void Remove(Window Window) { items.Remove(Window); }
    }

    public class EditorProperty : Property
    {
        private readonly string name;
        private readonly Func<object> get;
        private readonly Action<object> set;
        private readonly Func<int, object> get_indexed;
        private readonly Action<int, object> set_indexed;
        internal PropertyList collection;

        internal EditorProperty(string name, Func<object> get, Action<object> set, Func<int, object> get_indexed, Action<int, object> set_indexed)
        {
            this.name = name;
            this.get = get;
            this.set = set;
            this.get_indexed = get_indexed;
            this.set_indexed = set_indexed;
        }

        public object Value
        {
            get { return get(); }
            set { set(value); }
        }

        // Only one index is used here; the others stay missing.
        public object this[object Index1, object Index2, object Index3, object Index4]
        {
            get { return get_indexed(Convert.ToInt32(Index1)); }
            set { set_indexed(Convert.ToInt32(Index1), value); }
        }

        public short NumIndices { get { return (short)(get_indexed == null ? 0 : 1); } }
        public string Name { get { return name; } }
        public Properties Parent { get { return collection; } }
        public Properties Collection { get { return collection; } }
        public Application Application { get { throw new NotSupportedException(); } }
        public VBE VBE { get { throw new NotSupportedException(); } }
        public object Object { get { throw new NotSupportedException(); } set { throw new NotSupportedException(); } }

        public override string ToString()
        {
            return name;
        }
    }

    public class PropertyList : ItemList<Property>, Properties
    {
        internal void add(string name, Func<object> get, Action<object> set, Func<int, object> get_indexed = null, Action<int, object> set_indexed = null)
        {
            items.Add(new EditorProperty(name, get, set, get_indexed, set_indexed) { collection = this });
        }
    }

    public class ProjectReference : Reference
    {
        internal ReferenceList collection;

        internal ProjectReference(string name, string guid, int major, int minor, string full_path)
        {
            Name = name;
            Guid = guid;
            Major = major;
            Minor = minor;
            FullPath = full_path;
        }

        public string Name { get; private set; }
        public string Guid { get; private set; }
        public int Major { get; private set; }
        public int Minor { get; private set; }
        public string FullPath { get; private set; }
        /// <summary>
        /// Always false here, whereas the editor reports true for the references a project cannot
        /// drop, such as VBA itself.
        /// </summary>
        public bool BuiltIn { get { return false; } }
        // Broken when the file it names is not there; a reference by Guid alone names none here.
        public bool IsBroken { get { return !File.Exists(FullPath); } }
        /// <summary>
        /// Always a type library here, whereas the editor gives vbext_rk_Project for a reference to
        /// another project.
        /// </summary>
        public vbext_RefKind Type { get { return vbext_RefKind.vbext_rk_TypeLib; } }
        /// <summary>
        /// Built from name and version here, whereas the editor gives the library's own description
        /// text.
        /// </summary>
        public string Description { get { return Name + " " + Major + "." + Minor; } }
        public References Collection { get { return collection; } }
        public VBE VBE { get { throw new NotSupportedException(); } }

        public override string ToString()
        {
            return Name;
        }
    }

    public class ReferenceList : ItemList<Reference>, References
    {
        private readonly Project project;

        internal ReferenceList(Project project)
        {
            this.project = project;
        }

        private Reference add(ProjectReference reference)
        {
            reference.collection = this;
            items.Add(reference);
            project.reference_events.added(reference);
            return reference;
        }

        public Reference AddFromGuid(string Guid, int Major, int Minor)
        {
            // Here the GUID doubles as the name and the path stays empty, so IsBroken is true. The
            // editor instead looks up the registered library and takes its name and path from it.
            return add(new ProjectReference(Guid, Guid, Major, Minor, ""));
        }

        public Reference AddFromFile(string FileName)
        {
            return add(new ProjectReference(Path.GetFileNameWithoutExtension(FileName), "", 0, 0, FileName));
        }

        public void Remove(Reference Reference)
        {
            items.Remove(Reference);
            project.reference_events.removed(Reference);
        }
    }

    public class ProjectEvents : ReferencesEvents
    {
        public event _dispReferencesEvents_ItemAddedEventHandler ItemAdded;
        public event _dispReferencesEvents_ItemRemovedEventHandler ItemRemoved;

        internal void added(Reference reference)
        {
            if (ItemAdded != null)
            {
                ItemAdded(reference);
            }
        }

        internal void removed(Reference reference)
        {
            if (ItemRemoved != null)
            {
                ItemRemoved(reference);
            }
        }
    }

    // A command bar button of the host; Click runs the add-in's handlers as a user's click would.
    public class CommandBarButton
    {
        internal readonly ButtonEvents events = new ButtonEvents();

        public bool Handled { get; private set; }
        public bool DefaultCancelled { get; private set; }

        public void Click()
        {
            bool handled = false;
            bool cancel_default = false;
            events.click(this, ref handled, ref cancel_default);
            Handled = handled;
            DefaultCancelled = cancel_default;
        }
    }

    public class ButtonEvents : CommandBarEvents
    {
        public event _dispCommandBarControlEvents_ClickEventHandler Click;

        internal void click(object control, ref bool handled, ref bool cancel_default)
        {
            if (Click != null)
            {
                Click(control, ref handled, ref cancel_default);
            }
        }
    }

    public class EditorEvents : Events
    {
        public ReferencesEvents this[VBProject VBProject]
        {
            get { return ((Project)VBProject).reference_events; }
        }

        public CommandBarEvents get_CommandBarEvents(object CommandBarControl)
        {
            // Only this stub's CommandBarButton is accepted, and any other object throws
            // InvalidCastException, whereas the editor takes a command bar control of its host.
            return ((CommandBarButton)CommandBarControl).events;
        }
    }
}
