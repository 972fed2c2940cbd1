/*
 * Holds a bitmap and a Graphics that draws on it. InitializeGraphicsBuffer must run first; callers
 * then draw through Graphic, RenderGraphicsBuffer copies the picture out, and DeleteGraphicsBuffer
 * frees both.
 */
using System.Drawing;

namespace Utilities {
    // An off-screen layer, named by its caller: a bitmap and the Graphics that draws on it,
    // rendered onto a surface in one piece.
    public class GraphicsBuffer {
        private Bitmap bitmap = null;
        private Graphics graphic = null;

        #region public methods
        public void InitializeGraphicsBuffer (string name, int width, int height) {
            bitmap = new Bitmap (width, height);
            graphic = Graphics.FromImage (bitmap);
        }

        public void RenderGraphicsBuffer (Graphics graphics) {
            // Before InitializeGraphicsBuffer or after DeleteGraphicsBuffer the bitmap is null, so
            // this call throws, as do Width and Height.
            graphics.DrawImage (bitmap, 0, 0);
        }

        public GraphicsBuffer DeleteGraphicsBuffer () {
            if (graphic != null) {
                graphic.Dispose ();
                graphic = null;
            }
            if (bitmap != null) {
                bitmap.Dispose ();
                bitmap = null;
            }
            // Returning null lets a caller write buffer = buffer.DeleteGraphicsBuffer() and drop
            // its own reference in the same statement.
            return null;
        }
        #endregion

        public Graphics Graphic {
            get { return graphic; }
        }

        public Bitmap Bitmap {
            get { return bitmap; }
        }

        public int Width {
            get { return bitmap.Width; }
        }

        public int Height {
            get { return bitmap.Height; }
        }
    }
}
