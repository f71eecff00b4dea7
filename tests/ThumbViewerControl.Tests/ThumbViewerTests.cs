/*
 * Checks ThumbViewer's grid layout and hit testing through a subclass that sizes the control, sets
 * the thumbnail size and adds blank bitmaps, then reads AutoScrollMinSize, ThumbnailSize and
 * SelectedIndex. Clicks go straight to the protected OnMouseDown, so no window is shown.
 */
using System.Drawing;
using System.Windows.Forms;
using ThumbViewerControl;
using Xunit;

public class ThumbViewerTests
{
    // A viewer of the given size holding count pictures; tall enough to need no scroll bar.
    private sealed class Viewer : ThumbViewer
    {
        public Viewer(int width, int thumbnailSize, int count)
        {
            Size = new Size(width, 2000);
            ThumbnailSize = thumbnailSize;
            for (int i = 0; i < count; i++)
            {
                using (var picture = new Bitmap(30, 20))
                {
                    Add(picture);
                }
            }
        }

        public void ClickAt(int x, int y)
        {
            OnMouseDown(new MouseEventArgs(MouseButtons.Left, 1, x, y, 0));
        }
    }

    [Fact]
    public void TheGridTakesItsColumnsFromTheWidthAndItsRowsFromTheCount()
    {
        // 200 / (64 + 2 * 2) gives 2 columns of 100; 5 pictures need 3 rows.
        var viewer = new Viewer(200, 64, 5);
        Assert.Equal(300, viewer.AutoScrollMinSize.Height);
        Assert.Equal(64, viewer.ThumbnailSize);
    }

    [Fact]
    public void AThumbnailWiderThanTheViewerGetsOneColumnAndIsCappedByItsCell()
    {
        // The thumbnail is expected to shrink to 196, the 200-pixel width less a 2-pixel margin on
        // each side, in a single column of 200-tall cells, so three rows give 600.
        var viewer = new Viewer(200, 300, 3);
        Assert.Equal(600, viewer.AutoScrollMinSize.Height);
        Assert.Equal(200 - 2 * 2, viewer.ThumbnailSize);
    }

    [Fact]
    public void AClickSelectsThePictureUnderItAndAClickPastTheLastSelectsNone()
    {
        var viewer = new Viewer(200, 64, 3);
        // Cells are 100 square in 2 columns, so (150, 150) is row 1, column 1, index 3, past the
        // last of three pictures; (50, 150) is index 2 and (150, 50) is index 1.
        viewer.ClickAt(150, 150);
        Assert.Equal(-1, viewer.SelectedIndex);
        viewer.ClickAt(50, 150);
        Assert.Equal(2, viewer.SelectedIndex);
        viewer.ClickAt(150, 50);
        Assert.Equal(1, viewer.SelectedIndex);
    }

    [Fact]
    public void ClearEmptiesTheGridAndTheSelection()
    {
        var viewer = new Viewer(200, 64, 3);
        viewer.ClickAt(50, 50);
        viewer.Clear();
        Assert.Equal(-1, viewer.SelectedIndex);
        Assert.Equal(0, viewer.AutoScrollMinSize.Height);
        viewer.ClickAt(50, 50);
        Assert.Equal(-1, viewer.SelectedIndex);
    }
}
