using System;
using System.Drawing;
using System.Windows.Forms;

namespace Privano.Neo.Afp.UI {
    public class DataGridViewUtility {

        /// <summary>
        /// Size in pixels of the blank cell bitmaps and of every scaled overlay icon.
        /// </summary>
        private const int WIDTH = 16;
        private const int HEIGHT = 16;

        /// <summary>
        /// Clears any selected rows
        /// </summary>
        public static void UnselectAnyRows(DataGridView dgv) {
            // Only rows flagged Selected are changed, so unselected rows are not written to at
            // all.
            foreach (DataGridViewRow row in dgv.Rows) {
                if (row.Selected) {
                    row.Selected = false;
                }
            }
        }

        public static void SetReadOnly(DataGridView dgv, bool readOnly) {
            foreach (DataGridViewRow row in dgv.Rows) {
                SetReadOnly(row, readOnly);
            }
        }

        public static void SetReadOnly(DataGridViewRow row, bool readOnly) {
            foreach (DataGridViewCell  cell in row.Cells) {
                SetReadOnly(cell, readOnly);
            }
        }

        public static void SetReadOnly(DataGridViewRow row, int columnIndex, bool readOnly) {
            SetReadOnly(row.Cells[columnIndex], readOnly);
        }

        public static void SetReadOnly(DataGridViewRow row, String columnName, bool readOnly) {
            SetReadOnly(row.Cells[columnName], readOnly);
        }
        
        public static void SetReadOnly(DataGridViewCell cell, bool readOnly) {
            cell.ReadOnly = readOnly;
        }

        /// <summary>
        /// Sets the colors on an entire grid
        /// </summary>
        /// <param name="dgv">Grid to apply colors to</param>
        /// <param name="fore">Foreground color</param>
        /// <param name="back">Background colors</param>
        public static void SetColor(DataGridView dgv, Color fore, Color back) {
            foreach (DataGridViewRow row in dgv.Rows) {
                SetColor(row, fore, back);
            }
        }

        /// <summary>
        /// Sets the colors on an individual row
        /// </summary>
        /// <param name="row">Row to apply colors to</param>
        /// <param name="fore">Foreground color</param>
        /// <param name="back">Background colors</param>
        public static void SetColor(DataGridViewRow row, Color fore, Color back) {
            foreach (DataGridViewCell cell in row.Cells) {
                SetColor(cell, fore, back);
            }
        }
        
        /// <summary>
        /// Sets the colors on an individual cell
        /// </summary>
        /// <param name="cell">Cell to apply colors to</param>
        /// <param name="fore">Foreground color</param>
        /// <param name="back">Background colors</param>
        public static void SetColor(DataGridViewCell cell, Color fore, Color back) {
            // Setting Style on the cell gives it its own style, so these colors take precedence
            // over row and grid defaults.
            cell.Style.ForeColor = fore;
            cell.Style.BackColor = back;
        }
        
        /// <summary>
        /// Sets the colors on an entire grid but only for certain columns and certain rows
        /// </summary>
        /// <param name="dgv">Grid to apply colors to</param>
        /// <param name="columnIndex">Target column to look at</param>
        /// <param name="test">Target value to look for in a given column</param>
        /// <param name="fore">Foreground color</param>
        /// <param name="back">Background color</param>
        public static void SetColorOnlyColumns(DataGridView dgv, String columnIndex, bool test, Color fore, Color back) {
            bool cellValue;
            foreach (DataGridViewRow row in dgv.Rows) {
                // Convert.ToString turns a null cell value into an empty string and TryParse then
                // leaves cellValue false, so with test false, rows holding null, empty or non-boolean
                // text are colored as well as rows holding "False".
                bool.TryParse(Convert.ToString(row.Cells[columnIndex].Value), out cellValue);
                if (cellValue == test) {
                    SetColor(row, fore, back);
                }
            }
        }
        
        /// <summary>
        /// Sets the selection colors on an individual row
        /// </summary>
        /// <param name="row">Row to apply colors to</param>
        /// <param name="fore">Foreground color</param>
        /// <param name="back">Background colors</param>
        public static void SetSelectionColor(DataGridViewRow row, Color fore, Color back) {
            foreach (DataGridViewCell cell in row.Cells) {
                SetSelectionColor(cell, fore, back);
            }
        }

        /// <summary>
        /// Sets the selection colors on an individual cell
        /// </summary>
        /// <param name="cell">Cell to apply colors to</param>
        /// <param name="fore">Foreground color</param>
        /// <param name="back">Background colors</param>
        public static void SetSelectionColor(DataGridViewCell cell, Color fore, Color back) {
            // These colors are used only while the cell is selected; the normal colors from
            // SetColor are left as they are.
            cell.Style.SelectionBackColor = back;
            cell.Style.SelectionForeColor = fore;
        }

        public static void SetImage(DataGridView dgv, String columnIndex, Bitmap icon) {
            // Every row of the grid is changed, including the new-row placeholder when the grid
            // shows one.
            foreach (DataGridViewRow row in dgv.Rows) {
                DataGridViewUtility.SetImage(row, columnIndex, icon);
            }
        }

        /// <summary>
        /// Draws the specified icon on top what's currently on the cell
        /// If there's currently no imgae, create a 16x16 transparent one
        /// </summary>
        /// <param name="row">Target row</param>
        /// <param name="columnIndex">Target cell</param>
        /// <param name="icon">Icon to draw</param>
        public static void SetImage(DataGridViewRow row, String columnIndex, Bitmap icon) {
            DataGridViewUtility.SetImage(row.Cells[columnIndex], icon);
        }

        /// <summary>
        /// Draws the specified icon on top what's currently on the cell
        /// If there's currently no imgae, create a 16x16 transparent one
        /// </summary>
        /// <param name="cell">Target cell</param>
        /// <param name="icon">Icon to draw</param>
        public static void SetImage(DataGridViewCell cell, Bitmap icon) {

            // A null value gets a blank 16x16 bitmap first, so the cast and drawing below always
            // have an image to work on.
            if (cell.Value == null) {
                Bitmap transparent = new Bitmap(WIDTH, HEIGHT);
                cell.Value = transparent;
            }

            // A null icon clears the cell: the old bitmap is disposed and replaced by a new blank
            // 16x16 one, so every earlier overlay is gone.
            if (icon == null) {
                // The cast assumes the cell already holds a Bitmap; any other non-null value makes
                // it throw InvalidCastException.
                Bitmap bitmap = (Bitmap)cell.Value;
                bitmap.Dispose();
                // The value is set to null before the new bitmap is assigned, so the cell never
                // keeps a reference to the disposed bitmap.
                cell.Value = null;
                bitmap = new Bitmap(WIDTH, HEIGHT);
                cell.Value = bitmap;
            } else {
                // Drawing goes onto the bitmap already in the cell, so repeated calls stack icons
                // rather than replacing them.
                Graphics graphics = Graphics.FromImage((Bitmap)cell.Value);
                // The icon is scaled to 16x16 and drawn at the top-left corner; a larger cell
                // bitmap only has that corner covered.
                Bitmap sized = new Bitmap(icon, new Size(WIDTH, HEIGHT));
                graphics.DrawImage(sized, new Point(0, 0));
                // The scaled copy and the Graphics are both owned here and disposed after drawing;
                // the icon passed in stays with the caller.
                sized.Dispose();
                graphics.Dispose();
            }

        }
        
        public static void SetText(DataGridView dgv, String columnIndex, String text) {
            foreach (DataGridViewRow row in dgv.Rows) {
                DataGridViewUtility.SetText(row, columnIndex, text);
            }
        }

        /// <summary>
        /// Sets the text of a specified cell in a given row
        /// </summary>
        /// <param name="row">Target row</param>
        /// <param name="columnIndex">Target cell</param>
        /// <param name="text">Text to insert</param>
        public static void SetText(DataGridViewRow row, String columnIndex, String text) {
            DataGridViewUtility.SetText(row.Cells[columnIndex], text);
        }

        /// <summary>
        /// Sets the text of a specified cell in a given row
        /// </summary>
        /// <param name="cell">Target cell</param>
        /// <param name="text">Text to insert</param>
        public static void SetText(DataGridViewCell cell, String text) {
            // Any earlier value, including a bitmap from SetImage, is replaced without being
            // disposed.
            cell.Value = text;
        }

    }
}
