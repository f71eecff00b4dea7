// Shows the pictures of a folder in a ThumbViewer:
//   ThumbViewerExample.exe FOLDER [THUMBNAIL-SIZE]
// A click selects a picture, and the title shows its index.
using System;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using ThumbViewerControl;

static class Program
{
    [STAThread]
    static void Main(string[] args)
    {
        if (args.Length < 1)
        {
            Console.Error.WriteLine("usage: ThumbViewerExample.exe FOLDER [THUMBNAIL-SIZE]");
            Environment.Exit(2);
        }
        var form = new Form { Text = "ThumbViewer", ClientSize = new Size(640, 480) };
        var viewer = new ThumbViewer { Dock = DockStyle.Fill };
        form.Controls.Add(viewer);
        if (args.Length > 1)
        {
            viewer.ThumbnailSize = int.Parse(args[1]);
        }
        foreach (string file in Directory.GetFiles(args[0]).OrderBy(name => name))
        {
            try
            {
                using (Image image = Image.FromFile(file))
                {
                    viewer.Add(image);
                }
            }
            catch (OutOfMemoryException)
            {
                // Not a picture: GDI+ says so with this exception.
            }
        }
        viewer.MouseDown += (sender, e) => form.Text = "ThumbViewer: picture " + viewer.SelectedIndex;
        Application.Run(form);
    }
}
