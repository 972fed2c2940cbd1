/*
 * Drives the VBIDE declarations through a VBEditor.Editor, exercising components, activation,
 * references and their events, saving and reopening, tool windows, properties and command-bar
 * clicks. xUnit builds a new instance per test, so each test gets its own editor, one standalone
 * project and a temporary folder. Module files are written into that folder and read back, and
 * Dispose deletes the folder with everything in it.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;
using VBIDE;
using Xunit;

namespace Libraries.Tests
{
    // The declarations as an add-in calls them, against the stand-in editor.
    public class VBIDETests : IDisposable
    {
        /// <summary>
        /// The "N" format yields 32 hex digits with no hyphens, so concurrent instances never share
        /// a folder.
        /// </summary>
        private readonly string folder = Path.Combine(Path.GetTempPath(), "vbide-" + Guid.NewGuid().ToString("N"));
        private readonly VBEditor.Editor editor = new VBEditor.Editor();
        private readonly _VBProjects projects;
        private readonly VBProject project;

        public VBIDETests()
        {
            Directory.CreateDirectory(folder);
            // The project is added through the editor's own collection, which is the one the
            // save/open test later searches by index.
            projects = editor.VBProjects;
            project = projects.Add(vbext_ProjectType.vbext_pt_StandAlone);
        }

        public void Dispose()
        {
            Directory.Delete(folder, true);
        }

        /// <summary>
        /// The name serves as both the file name and the VB_Name value. Lines end in CRLF so the
        /// export comparison is byte-exact.
        /// </summary>
        private string module_file(string name)
        {
            string path = Path.Combine(folder, name + ".bas");
            File.WriteAllText(path, "Attribute VB_Name = \"" + name + "\"\r\nPublic Sub Run()\r\nEnd Sub\r\n");
            return path;
        }

        [Fact]
        public void A_module_imported_then_exported_comes_back_the_same()
        {
            VBComponents components = editor.VBComponents(project);
            string path = module_file("Tools");
            VBComponent imported = components.Import(path);
            VBComponent added = components.Add(vbext_ComponentType.vbext_ct_ClassModule);
            string exported = Path.Combine(folder, "out.bas");

            components.Item("Tools").Export(exported);
            Assert.Equal(File.ReadAllText(path), File.ReadAllText(exported));
            // Enumeration follows insertion order, with imported first and then added.
            Assert.Equal(new[] { imported, added }, components.Cast<VBComponent>());
            components.Remove(imported);
            // Indices are 1-based and shift down after a removal.
            Assert.Same(added, components.Item(1));

            // The older interface sees the same project, so the surviving class module is Item(1)
            // and the new module lands at 2.
            _Components older = editor.Components(project);
            Component module = older.Add(vbext_ComponentType.vbext_ct_StdModule);
            Assert.Same(module, older.Item(2));
            older.Remove(module);
            Assert.Single(older.Cast<object>());
        }

        [Fact]
        public void Activate_selects_the_component_and_opens_its_code_pane()
        {
            VBComponent component = editor.VBComponents(project).Import(module_file("Tools"));
            component.Activate();
            // A second Activate must not add a second selection or code pane.
            component.Activate();

            Assert.Equal(1, editor.SelectedComponents.Count);
            Assert.Same(component, editor.SelectedComponents.Item(1));
            Assert.Same(project, editor.SelectedComponents.Parent);
            Assert.Single(editor.CodePanes.Cast<CodePane>());
            Assert.Equal("Tools", editor.CodePanes.Item(1).ToString());
        }

        [Fact]
        public void References_added_and_removed_are_heard_through_the_project_events()
        {
            References references = editor.References(project);
            List<string> heard = new List<string>();
            // Expected names show a file reference named by its file stem and a GUID reference
            // named by its GUID string.
            editor.Events[project].ItemAdded += new _dispReferencesEvents_ItemAddedEventHandler(reference => heard.Add("added " + reference.Name));
            editor.Events[project].ItemRemoved += new _dispReferencesEvents_ItemRemovedEventHandler(reference => heard.Add("removed " + reference.Name));
            string library = Path.Combine(folder, "Library.tlb");
            // An empty file is enough for the reference to exist on disk and not report as broken.
            File.WriteAllText(library, "");

            Reference from_file = references.AddFromFile(library);
            Reference from_guid = references.AddFromGuid("{00020813-0000-0000-C000-000000000046}", 1, 9);
            // Item(1) is the file reference, so only the GUID reference remains.
            references.Remove(references.Item(1));

            Assert.Equal(new[] { "added Library", "added {00020813-0000-0000-C000-000000000046}", "removed Library" }, heard);
            Assert.Equal(library, from_file.FullPath);
            Assert.False(from_file.IsBroken);
            Assert.Equal(vbext_RefKind.vbext_rk_TypeLib, from_file.Type);
            Assert.Equal(9, from_guid.Minor);
            Assert.True(from_guid.IsBroken);
            Assert.Same(from_guid, references.Cast<Reference>().Single());
        }

        [Fact]
        public void A_project_saved_then_opened_holds_its_modules()
        {
            editor.VBComponents(project).Import(module_file("Tools"));
            string saved = Path.Combine(folder, "project.vba");
            project.SaveAs(saved);
            // SaveAs has to run first so that Open can read the file back as a separate project.
            project.MakeCompiledFile();

            VBProject opened = projects.Open(saved);
            // Removing the original leaves the reopened project at index 1.
            projects.Remove(project);
            Assert.Same(opened, projects.Item(1));
            Assert.Equal("Tools", editor.VBComponents(opened).Item(1).ToString());
        }

        [Fact]
        public void A_tool_window_holds_an_object_of_its_ProgId_and_links_to_a_frame()
        {
            object document = null;
            // The ProgId matches ToolDocument below, and the document comes back through the ref
            // argument. The caption "Tool" is the key that Windows.Item uses.
            Window window = editor.Windows.CreateToolWindow(null, "Tests.ToolDocument", "Tool", "{5B2E5B3A-7D43-4A8B-9D0E-2F4C6A1B8E90}", ref document);

            Assert.IsType<ToolDocument>(document);
            Assert.Same(window, editor.Windows.Item("Tool"));
            editor.LinkedWindows.Add(window);
            Assert.Same(window, editor.LinkedWindows.Item(1));
            editor.LinkedWindows.Remove(window);
            Assert.Empty(editor.LinkedWindows.Cast<Window>());
        }

        [Fact]
        public void Properties_read_and_write_the_component()
        {
            VBComponent component = editor.VBComponents(project).Import(module_file("Tools"));
            Properties properties = editor.Properties(component);

            Property name = properties.Item("Name");
            // Writing Name renames the component itself.
            name.Value = "Renamed";
            Assert.Equal("Renamed", component.ToString());
            Assert.Equal(0, name.NumIndices);
            Property lines = properties.Item("Lines");
            // Unused index slots take Type.Missing. Property index 2 reads back at array slot 1,
            // so the index is 1-based.
            lines[2, Type.Missing, Type.Missing, Type.Missing] = "Public Sub Start()";
            Assert.Equal(1, lines.NumIndices);
            Assert.Equal("Public Sub Start()", ((string[])lines.Value)[1]);
        }

        [Fact]
        public void A_click_handler_sets_the_flags_that_the_command_bar_sees()
        {
            VBEditor.CommandBarButton button = new VBEditor.CommandBarButton();
            CommandBarEvents events = editor.Events.get_CommandBarEvents(button);
            object clicked = null;
            events.Click += new _dispCommandBarControlEvents_ClickEventHandler(
                (object control, ref bool handled, ref bool cancel_default) => { clicked = control; handled = true; });

            button.Click();
            Assert.Same(button, clicked);
            Assert.True(button.Handled);
            Assert.False(button.DefaultCancelled);
            // Through COM the flags come back to the host only when marshaled both ways.
            Assert.All(typeof(_dispCommandBarControlEvents).GetMethod("Click").GetParameters().Skip(1), flag => Assert.True(flag.IsIn && flag.IsOut));
        }
    }

    /// <summary>
    /// Exists only so that CreateToolWindow can create an object from this ProgId.
    /// </summary>
    [ProgId("Tests.ToolDocument")]
    public class ToolDocument
    {
    }
}
