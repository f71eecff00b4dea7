/*
 * Shows added images as downscaled thumbnails in a vertically scrolling grid, and a mouse click
 * selects one of them. Add scales each image, stores the copy, recomputes the layout through
 * updateRowsCols and draws the new cell at once. updateRowsCols derives the column count, cell
 * size and row count from the client width and thumbSize. OnPaint, OnMouseDown and the drawing
 * helpers all map an index to a cell through cols and gridSize, so the layout must be current
 * before anything is drawn. The selection is held in _selectedIndex, which is -1 when nothing is
 * selected.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace ThumbViewerControl
{
    public class ThumbViewer : UserControl
    {
        /// <summary>
        /// Holds the scaled Bitmap copies the control creates in Add; Clear and Dispose dispose
        /// each of them.
        /// </summary>
        private ArrayList images;
        private int baseSize;
        private int padding;
        /// <summary>
        /// Edge of the square area a thumbnail is fitted into; updateRowsCols may shrink it so it
        /// fits inside one cell.
        /// </summary>
        private int thumbSize;
        private int cols;
        private int rows;
        private int gridSize;
        private int _selectedIndex;
        private Pen framePen;
        private Pen frameErasePen;
        private IContainer components;

        public ThumbViewer()
        {
            images = new ArrayList();
            baseSize = 150;
            padding = 2;
            InitializeComponent();
            SetStyle(ControlStyles.DoubleBuffer, true);
            SetStyle(ControlStyles.UserPaint, true);
            SetStyle(ControlStyles.AllPaintingInWmPaint, true);
            BackColor = SystemColors.Window;
            framePen = new Pen(SystemColors.Highlight, 2);
            thumbSize = 64;
            _selectedIndex = -1;
            updateRowsCols();
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                if (components != null)
                {
                    components.Dispose();
                }
                foreach (Image img in images)
                {
                    img.Dispose();
                }
                framePen.Dispose();
            }
            base.Dispose(disposing);
        }

        [System.Diagnostics.DebuggerStepThrough]
        private void InitializeComponent()
        {
            this.Name = "ThumbViewer";
        }

        public void updateRowsCols()
        {
            if (ClientSize.Width <= 0) return;
            // Example: width 300, thumbSize 64 and padding 2 give 300/68 = 4 columns and gridSize
            // 75; 10 images then need 2 full rows plus 1 partial row, so 3 rows.
            cols = ClientSize.Width / (thumbSize + padding * 2);
            if (cols == 0)
            {
                cols = 1;
            }
            gridSize = ClientSize.Width / cols;
            rows = images.Count / cols;
            if (images.Count % cols > 0)
            {
                rows += 1;
            }
            // When the control is too narrow for even one cell, this lowers thumbSize to fit the
            // cell less its padding.
            if (thumbSize > gridSize - padding * 2)
            {
                thumbSize = gridSize - padding * 2;
            }
            // Width 0 leaves horizontal scrolling off; the height lets the view scroll through
            // every row.
            AutoScrollMinSize = new Size(0, rows * gridSize);
        }

        public void Add(Image img)
        {
            Bitmap thumbImage;
            // Scales the longer side to baseSize and keeps the aspect ratio, so 400x200 becomes
            // 150x75; Math.Max keeps a very thin image at least 1 pixel wide or tall.
            if (img.Width > img.Height)
            {
                thumbImage = new Bitmap(img, baseSize, Math.Max(1, (baseSize * img.Height) / img.Width));
            }
            else
            {
                thumbImage = new Bitmap(img, Math.Max(1, (baseSize * img.Width) / img.Height), baseSize);
            }

            images.Add(thumbImage);
            updateRowsCols();
            // Draws only the newly added cell instead of repainting the whole control.
            Graphics g = CreateGraphics();
            drawOne(g, images.Count - 1, false);
            g.Dispose();
        }

        public void drawImageCenter(Graphics g, Image image, int x, int y, int w, int h)
        {
            double xRatio = (double)w / image.Width;
            double yRatio = (double)h / image.Height;
            // The smaller ratio makes the image fit both ways; a 150x75 image in a 60x60 box uses
            // 0.4, is drawn 60x24 and is offset 18 pixels down.
            double aspectRatio = Math.Min(xRatio, yRatio);
            int width = (int)Math.Round(image.Width * aspectRatio);
            int height = (int)Math.Round(image.Height * aspectRatio);

            g.DrawImage(image, x + (w - width) / 2, y + (h - height) / 2, width, height);
        }

        public void drawFrameRectangle(Graphics g, int x, int y, int w, int h, bool draw)
        {
            // A pen in the background color draws over an earlier frame, which removes it.
            frameErasePen = new Pen(BackColor, 2);
            Pen p = draw ? framePen : frameErasePen;
            // The 2-pixel inset keeps the 2-pixel-wide pen inside the cell.
            g.DrawRectangle(p, x + 2, y + 2, w - 4, h - 4);
            frameErasePen.Dispose();
        }

        public void drawFrame(Graphics g, int index, bool draw)
        {
            int x = index % cols;
            int y = index / cols;
            // AutoScrollPosition.Y is zero or negative, so adding it moves content up as the view
            // scrolls down.
            drawFrameRectangle(g, x * gridSize, y * gridSize + AutoScrollPosition.Y, gridSize, gridSize, draw);
        }

        public void drawOne(Graphics g, int index, bool selected)
        {
            int x = index % cols;
            int y = index / cols;
            // Centres a thumbSize square in the cell, then insets it by padding on each side
            // before fitting the image into it.
            drawImageCenter(g, (Image)images[index], x * gridSize + (gridSize - thumbSize) / 2 + padding, y * gridSize + (gridSize - thumbSize) / 2 + padding + AutoScrollPosition.Y, thumbSize - padding * 2, thumbSize - padding * 2);
            if (selected)
            {
                drawFrame(g, index, true);
            }
        }

        public int SelectedIndex
        {
            get
            {
                return _selectedIndex;
            }
        }

        public int ThumbnailSize
        {
            get
            {
                return thumbSize;
            }
            set
            {
                thumbSize = value;
                if (images.Count == 0) return;
                updateRowsCols();
                Invalidate();
            }
        }

        public void Clear()
        {
            foreach (Image img in images)
            {
                img.Dispose();
            }

            images.Clear();
            _selectedIndex = -1;
            updateRowsCols();
            Invalidate();
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);

            int firstRow, lastRow;
            // Converts the clip rectangle to content rows, so only the rows that are visible get
            // redrawn; the +1 covers a partly visible last row, and lastItem is capped at the
            // image count.
            firstRow = (e.ClipRectangle.Y - AutoScrollPosition.Y) / gridSize;
            lastRow = (e.ClipRectangle.Bottom - AutoScrollPosition.Y) / gridSize + 1;
            int firstItem = firstRow * cols;
            int lastItem = Math.Min(lastRow * cols, images.Count) - 1;
            for (int i = firstItem; i <= lastItem; i++)
            {
                drawOne(e.Graphics, i, i == _selectedIndex);
            }
        }

        protected override void OnResize(EventArgs e)
        {
            base.OnResize(e);
            updateRowsCols();
            Invalidate();
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            int x = e.X / gridSize;
            int y = (e.Y - AutoScrollPosition.Y) / gridSize;
            int index = y * cols + x;
            // x >= cols catches clicks in the leftover strip to the right of the last column.
            if (x >= cols || index > images.Count - 1)
            {
                return;
            }

            if (index != _selectedIndex)
            {
                Graphics g = CreateGraphics();
                // Erases the old frame and redraws the old thumbnail without a frame before the
                // new cell is drawn with one.
                if (_selectedIndex != -1)
                {
                    drawFrame(g, _selectedIndex, false);
                    drawOne(g, _selectedIndex, false);
                }
                _selectedIndex = index;
                drawOne(g, _selectedIndex, true);
                g.Dispose();
            }
            base.OnMouseDown(e);
        }
    }

}
