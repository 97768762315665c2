/*
 * DataGridView with a fixed house style. The constructor only records size and position.
 * SetupDataGridView applies them, creates the given number of text columns with titles, makes them
 * read-only, and hooks custom sorting and link clicks. Optional helpers add a check-box column at
 * index 0 and a link column named Link1, whose clicks are forwarded by row index to the
 * IfEllerenDataGridViewEvents receiver passed to setup. AddData treats column 0 as that check-box
 * column when a row carries fewer values than there are columns, and SetOnOffValueAll always
 * writes column 0.
 */
using System;

using System.Windows.Forms;
using System.Drawing;

namespace BelroRa.DataGridView
{
    public class EllerenDataGridView : System.Windows.Forms.DataGridView
    {
        /// <summary>
        /// Size and location are only stored by the constructor and PointLocation and are applied
        /// when SetupDataGridView runs, so changing PointLocation afterwards does not move a grid
        /// that is already set up.
        /// </summary>
        private int i_sizeWidth;
        private int i_sizeHeight;
        /// <summary>
        /// Receiver of link clicks; it stays null until SetupDataGridView stores it, and the click
        /// handler calls it without a check.
        /// </summary>
        private IfEllerenDataGridViewEvents i_objIfEllerenDataGridViewEvents;
        private System.Drawing.Point i_pointLocation;

        public EllerenDataGridView( int pr_width , int pr_height  )
        {
            i_sizeWidth = pr_width;
            i_sizeHeight = pr_height;
            // The default top-left position of (10, 50) is used unless PointLocation is changed
            // before setup.
            i_pointLocation.X = 10;
            i_pointLocation.Y = 50;
        }

        public System.Drawing.Point PointLocation
        {
            get
            {
                return i_pointLocation;
            }
            set
            {
                i_pointLocation = value;
            }
        }

    /// <summary>
    /// Precondition: pr_titleHeader must not have more entries than pr_columCount, or the
    /// Columns[j] lookup below throws.
    /// </summary>
    public void SetupDataGridView(IfEllerenDataGridViewEvents obj,int pr_columCount , string[] pr_titleHeader )
    {
        i_objIfEllerenDataGridViewEvents = obj;

            // Existing rows are dropped before the column count is changed to pr_columCount.
            this.Rows.Clear();
            this.TabIndex = 0;
            this.Name = "EllerenDataGrid1";
            this.RowsDefaultCellStyle.BackColor = Color.White;
            this.ColumnCount = pr_columCount;

            //　グリッドの位置を左上に
            this.Location = this.i_pointLocation;
            this.Size = new System.Drawing.Size(this.i_sizeWidth, this.i_sizeHeight);

        //
        // ヘッダ列初期設定
        // 
            this.AutoSizeColumnsMode =System.Windows.Forms.DataGridViewAutoSizeColumnsMode.None;
            this.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells;
            this.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing;
            this.RowHeadersVisible = false;

            //　ヘッダー行の背景色
            ColumnHeadersDefaultCellStyle.BackColor = Color.Navy;
            // ヘッダー行の文字の色
            ColumnHeadersDefaultCellStyle.ForeColor = Color.White;
            // ヘッダー行の文字のフォント
            ColumnHeadersDefaultCellStyle.Font = new System.Drawing.Font ( this.Font,System.Drawing.FontStyle.Bold);
            this.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Sunken;

            // タイトル行の設定
            for ( int j = 0;j< pr_titleHeader.Length;j++)
            {
                // Titles are written to the column Name, the same property the click handler
                // matches on.
                Columns[j].Name = pr_titleHeader[j];
            }


        //
        // グリッド行初期設定
        // 

            this.AlternatingRowsDefaultCellStyle.BackColor = Color.GreenYellow;
            this.MultiSelect = false;
            this.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect;
            this.AllowUserToAddRows = false;
            this.AllowUserToDeleteRows = false;
            this.ReadOnly = false;

            this.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Sunken;
            this.AllowUserToOrderColumns = true;
            this.AllowUserToResizeColumns = true;
            // Only the columns that exist at this point become read-only; check and link columns
            // added later by SetupOnOfColumn or SetupLinkColumn fall under the grid-wide ReadOnly
            // = false and stay editable.
            for ( int i = 0; i < this.ColumnCount;i++ )
            {

                Columns[i].ReadOnly = true;
                Columns[i].DisplayIndex = i;
            }

            // ソート用の比較メソッドを登録
            this.SortCompare += new System.Windows.Forms.DataGridViewSortCompareEventHandler(_EllerenGrid_SortCompare);

            // CellContentClickイベントハンドラを追加
            this.CellContentClick += new System.Windows.Forms.DataGridViewCellEventHandler(_EllerenGrid_CellContentClick);
        }
        #region 列がソートされる前に発生する
        private void _EllerenGrid_SortCompare(object sender, DataGridViewSortCompareEventArgs e)
        {
            // Column 0 sorts only on whether a cell holds a value. A null cell maps to "0" and any
            // value, false included, maps to "1", so empty cells come first in ascending order.
            // Example: null against true gives Compare("0","1") < 0.
            if (e.Column.Index == 0)
            {
                string a = "0";
                string b = "0";
                if (e.CellValue1 != null)
                {
                    a = "1";
                }
                if (e.CellValue2 != null)
                {
                    b = "1";
                }
                e.SortResult = String.Compare(a, b);
            }
            else
            {
                // Other columns compare their string forms, so numbers sort as text and "10" comes
                // before "9".
                e.SortResult = String.Compare( Convert.ToString(e.CellValue1) , Convert.ToString(e.CellValue2) );
            }

        }
        #endregion 列がソートされる前に発生する

        #region CellContentClick
        private void _EllerenGrid_CellContentClick(object sender, DataGridViewCellEventArgs e)
        {
            System.Windows.Forms.DataGridView senderGrid = (System.Windows.Forms.DataGridView)sender;


            //ヘッダ以外でクリックされた場合
            if (senderGrid.Columns[e.ColumnIndex].Name == "Link1" && e.RowIndex >= 0)
            {
                    this.i_objIfEllerenDataGridViewEvents.doLinkClickEvent( e.RowIndex );
            }
        }
#endregion CellContentClick

        #region カラム生成
        /// <summary>
        /// リンク列の追加
        /// </summary>
        /// <param name="HeaderTitle">カラムタイトル</param>
        /// <param name="linkword">リンク文字列</param>
        /// <param name="LinkColor">リンク色</param>
        public void SetupLinkColumn( string HeaderTitle , string linkword, Color LinkColor)
        {
            System.Windows.Forms.DataGridViewLinkColumn linkColumn =
                        new System.Windows.Forms.DataGridViewLinkColumn();
            // 列をグリッドに加えてから設定する(MonoのTextの設定はグリッドの無い列では例外になる)
            this.Columns.Add(linkColumn);
            linkColumn.HeaderText = HeaderTitle;
            // This fixed name is what _EllerenGrid_CellContentClick checks before forwarding a
            // click.
            linkColumn.Name = "Link1";
            linkColumn.Text = linkword;
            linkColumn.LinkColor = LinkColor;
            // Every cell shows linkword rather than its own value.
            linkColumn.UseColumnTextForLinkValue = true;
            linkColumn.LinkBehavior = LinkBehavior.HoverUnderline;
            linkColumn.TrackVisitedState = true;

        }
        #endregion カラム生成

        /// <summary>
        /// ON/OFF指定ボタン
        /// </summary>
        /// <param name="HeaderTitle">カラムタイトル</param>
        public void SetupOnOfColumn(string HeaderTitle)
        {
            DataGridViewCheckBoxColumn check1Column = new DataGridViewCheckBoxColumn();
            check1Column.HeaderText = HeaderTitle + "  "; //ヘッダー文字列にもスペースを入れる
            check1Column.Name = "check1";
            //エディット感を強調しないスタイル
            check1Column.FlatStyle =  FlatStyle.Standard;
            check1Column.ThreeState = false;

            check1Column.CellTemplate = new DataGridViewCheckBoxCell();
            check1Column.CellTemplate.Style.BackColor = Color.Beige;
            check1Column.SortMode = DataGridViewColumnSortMode.Automatic;
            // Inserted at index 0, which SetOnOffValueAll, AddData and the column-0 sort rule rely
            // on; every existing column shifts right by one.
            this.Columns.Insert(0,check1Column);
            
        }


        /// <summary>
        /// ON/OFF一括指定
        /// </summary>
        /// <param name="onoff">on/off指定</param>
        public void SetOnOffValueAll(bool onoff)
        {
            for (int i = 0; i < this.RowCount; i++)
            {
                // Writes column 0 of each row, so the check-box column must already be in place.
                this.Rows[i].Cells[0].Value = onoff;
            }
        }

        /// <summary>
        /// データ行の追加
        /// </summary>
        /// <param name="rowValue">行情報</param>
        public void AddData(string[] rowValue)
        {
            int index;
            int size;
            // Users cannot add rows, so there is no placeholder new row, and RowCount is the index
            // the row added below will get.
            index = this.RowCount;
            size = rowValue.Length;

            // 値数とカラム数が違う場合にはONOFFボタン列があると仮定する
            if ( size == this.ColumnCount )
            {
                this.Rows.Add(rowValue);
                return;
            }
            //空の行を追加する
            this.Rows.Add(1);
            
            

            //データ入力
            for (int i = 1, j = 0; j < size ;i++,j++)
            {
                // Example: with 4 columns and 3 values, j = 0..2 fills cells 1..3. More than
                // ColumnCount - 1 values would run past the last cell.
                this.Rows[index].Cells[i].Value = rowValue[j];
            }

        }

    }
}
