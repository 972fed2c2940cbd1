/*
 * Drives each part of the VBIDE object model once against an in-memory Editor and prints what the
 * calls return. The steps depend on their order: the module imported first stays item 1 for
 * export, renaming and the reopened project. Activate fills the selection and the code panes that
 * are read later. The reference handlers are attached before any reference is added, so they hear
 * each add and removal.
 */
using System;
using System.IO;
using System.Runtime.InteropServices;
using VBIDE;

namespace VBIDEExample
{
    // An add-in's part against the editor: usage: VBIDEExample MODULE.bas REFERENCE_FILE OUTPUT_FOLDER
    public class Program
    {
        public static void Main(string[] args)
        {
            // A missing argument throws IndexOutOfRangeException before anything is created. The
            // module file needs an Attribute VB_Name line, because the Editor takes each module's
            // name from it and the renaming below relies on that name.
            string module_file = args[0];
            string reference_file = args[1];
            string output = args[2];
            Directory.CreateDirectory(output);
            VBEditor.Editor editor = new VBEditor.Editor();

            // Projects
            _VBProjects projects = editor.VBProjects;
            VBProject project = projects.Add(vbext_ProjectType.vbext_pt_StandAlone);
            // The first project is named VBAProject1, from the list's count plus one.
            Console.WriteLine("project added: " + projects.Item(1));

            // Components
            VBComponents components = editor.VBComponents(project);
            VBComponent imported = components.Import(module_file);
            VBComponent added = components.Add(vbext_ComponentType.vbext_ct_ClassModule);
            foreach (VBComponent component in components)
            {
                Console.WriteLine("component: " + component);
            }
            string exported = Path.Combine(output, "exported" + Path.GetExtension(module_file));
            // Item(1) is the imported module, and Export writes its code unchanged, so the next
            // line prints True.
            components.Item(1).Export(exported);
            Console.WriteLine("exported " + exported + ", same as imported: " + (File.ReadAllText(exported) == File.ReadAllText(module_file)));
            imported.Activate();
            SelectedComponents selected = editor.SelectedComponents;
            Console.WriteLine("selected: " + selected.Count + ", " + selected.Item(1) + " of " + selected.Parent);
            Console.WriteLine("designer window: " + added.DesignerWindow());
            components.Remove(added);
            // This older collection wraps the same module list, so once the class module is gone,
            // item 2 below is old_added.
            _Components old_components = editor.Components(project);
            Component old_added = old_components.Add(vbext_ComponentType.vbext_ct_StdModule);
            Console.WriteLine("older collection added " + old_added + ", item 2 is " + old_components.Item(2));
            old_components.Remove(old_added);
            Console.WriteLine("components left: " + components.Item(1));

            // Properties
            Properties properties = editor.Properties(imported);
            Property name = properties.Item("Name");
            Console.WriteLine("property " + name.Name + " = " + name.Value + ", indices " + name.NumIndices);
            // Setting Name rewrites the VB_Name attribute in the module's code, which is how the
            // next line finds the module as Renamed.
            name.Value = "Renamed";
            Console.WriteLine("renamed: " + components.Item("Renamed"));
            Property lines = properties.Item("Lines");
            // Lines takes one 1-based index, the line number; the three Type.Missing indices are
            // not read.
            Console.WriteLine("Lines indices " + lines.NumIndices + ", line 1: " + lines[1, Type.Missing, Type.Missing, Type.Missing]);

            // Code panes
            CodePanes panes = editor.CodePanes;
            // The one pane, opened by Activate above, prints the module's current name, Renamed.
            foreach (CodePane pane in panes)
            {
                Console.WriteLine("code pane: " + pane);
            }
            Console.WriteLine("code pane 1: " + panes.Item(1));

            // References and their events
            References references = editor.References(project);
            ReferencesEvents reference_events = editor.Events[project];
            reference_events.ItemAdded += new _dispReferencesEvents_ItemAddedEventHandler(reference => Console.WriteLine("heard ItemAdded: " + reference.Name));
            reference_events.ItemRemoved += new _dispReferencesEvents_ItemRemovedEventHandler(reference => Console.WriteLine("heard ItemRemoved: " + reference.Name));
            references.AddFromFile(reference_file);
            references.AddFromGuid("{00020813-0000-0000-C000-000000000046}", 1, 9);
            foreach (Reference reference in references)
            {
                Console.WriteLine("reference " + reference.Name + ": guid " + reference.Guid + ", " + reference.Major + "." + reference.Minor
                    + ", path " + reference.FullPath + ", built-in " + reference.BuiltIn + ", broken " + reference.IsBroken
                    + ", " + reference.Type + ", " + reference.Description);
            }
            // Item(1) is the reference added from the file, so removing it raises ItemRemoved on
            // the handler above.
            references.Remove(references.Item(1));

            // Windows and linked windows
            object tool = null;
            // ProgId must equal the attribute on ToolWindow below, and a new instance of that
            // class lands in tool; the caption is what the next line looks up.
            Window tool_window = editor.Windows.CreateToolWindow(null, "VBIDEExample.ToolWindow", "Example tool", "{5B2E5B3A-7D43-4A8B-9D0E-2F4C6A1B8E90}", ref tool);
            Console.WriteLine("tool window " + editor.Windows.Item("Example tool") + " holds " + tool);
            LinkedWindows linked = editor.LinkedWindows;
            linked.Add(tool_window);
            Console.WriteLine("linked: " + linked.Item(1));
            linked.Remove(tool_window);

            // Command bar events
            VBEditor.CommandBarButton button = new VBEditor.CommandBarButton();
            CommandBarEvents button_events = editor.Events.get_CommandBarEvents(button);
            // Click copies the flags this handler sets onto the button, so the next line prints
            // True twice.
            button_events.Click += new _dispCommandBarControlEvents_ClickEventHandler(
                (object control, ref bool handled, ref bool cancel_default) => { handled = true; cancel_default = true; });
            button.Click();
            Console.WriteLine("click handled " + button.Handled + ", default cancelled " + button.DefaultCancelled);

            // Projects again: save, compile, open and remove
            string saved = Path.Combine(output, "project.vba");
            project.SaveAs(saved);
            project.MakeCompiledFile();
            // The reopened project takes its name, project, from the file, and its first module is
            // the renamed one.
            VBProject opened = projects.Open(saved);
            Console.WriteLine("opened " + opened + " with " + editor.VBComponents(opened).Item(1));
            projects.Remove(project);
            Console.WriteLine("projects left: " + projects.Item(1));
        }
    }

    [ProgId("VBIDEExample.ToolWindow")]
    public class ToolWindow
    {
        public override string ToString()
        {
            return "a ToolWindow";
        }
    }
}
