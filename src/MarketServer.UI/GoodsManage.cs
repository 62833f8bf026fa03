/*
 * Manages goods types and goods in one dialog built on the ManageDialog template. The left list
 * holds the types. Choosing a type copies its name into the type text box and reloads the grid
 * with that type's goods. The base class's add, update and delete buttons act on goods through the
 * ShowRecord, SaveRecord and DeleteRecord overrides. The three type buttons change the type table
 * directly and finish in ShowTypeResult, which reloads the types and then the goods.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using MarketServer.BLL;
using MarketServer.Model;

namespace MarketServer.UI
{
    /// <summary>
    /// 商品类型和商品信息管理
    /// </summary>
    public class GoodsManage : ManageDialog
    {
        private ListBox lbGoodsType;
        private TextBox txtGtName;
        private Button btnAddType;
        private Button btnUpdateType;
        private Button btnDeleteType;
        private TextBox txtGiName;
        private TextBox txtGiPrice;
        private TextBox txtGiUnit;
        private TextBox txtGiPic;

        public GoodsManage()
        {
            this.Name = "GoodsManage";
            this.Text = this.lblTitle.Text = "商品信息管理";
            // The fields are added after the base constructor has built the form, so AddField lays
            // them out against its 700-pixel-wide client area.
            txtGiName = AddField("商品名称：");
            txtGiPrice = AddField("售价：");
            txtGiPrice.KeyPress += new KeyPressEventHandler(Common.DoubleNumberTextBox_KeyPress);
            txtGiUnit = AddField("单位：");
            txtGiPic = AddField("图片：");
            // The grid is moved right and narrowed to leave room for the 145-wide type list that
            // starts at x 14.
            dgvList.Location = new Point(170, 45);
            dgvList.Width = 254;

            lbGoodsType = new ListBox();
            lbGoodsType.DisplayMember = "GtName";
            lbGoodsType.ValueMember = "GtId";
            lbGoodsType.Location = new Point(14, 45);
            lbGoodsType.Name = "lbGoodsType";
            lbGoodsType.Size = new Size(145, 244);
            lbGoodsType.SelectedIndexChanged += new EventHandler(lbGoodsType_SelectedIndexChanged);
            txtGtName = new TextBox();
            txtGtName.Location = new Point(14, 298);
            txtGtName.Name = "txtGtName";
            txtGtName.Size = new Size(145, 21);
            btnAddType = TypeButton("btnAddType", "增加", 14, btnAddType_Click);
            btnUpdateType = TypeButton("btnUpdateType", "改名", 64, btnUpdateType_Click);
            btnDeleteType = TypeButton("btnDeleteType", "删除", 114, btnDeleteType_Click);
            this.Controls.Add(lbGoodsType);
            this.Controls.Add(txtGtName);
        }

        private Button TypeButton(string name, string text, int left, EventHandler click)
        {
            Button button = new Button();
            button.BackColor = Color.White;
            button.FlatStyle = FlatStyle.Flat;
            button.Location = new Point(left, 330);
            button.Name = name;
            button.Size = new Size(45, 25);
            button.Text = text;
            button.Click += click;
            this.Controls.Add(button);
            return button;
        }

        /// <summary>
        /// 当前选中的商品类型编号
        /// </summary>
        private int CurrentTypeId
        {
            // Convert.ToInt32 turns a null SelectedValue, as with an empty type list, into 0, so
            // the goods of type 0 are requested.
            get { return Convert.ToInt32(lbGoodsType.SelectedValue); }
        }

        protected override void LoadList()
        {
            // Types are bound here only on the first load; later reloads of the types go through
            // LoadGoodsTypes.
            if (lbGoodsType.DataSource == null)
            {
                LoadGoodsTypes();
            }
            BindList(GoodsInfoManager.GetAllGoodsInfoByTypeIdReturnDataTable(CurrentTypeId), "编号", "类型", "商品名称", "库存", "售价", "单位", "图片");
            // This runs after BindList, which rebinds the grid and hides only column 0; column 1
            // holds the type id, the same for every row while one type is shown.
            dgvList.Columns[1].Visible = false;
        }

        private void LoadGoodsTypes()
        {
            List<GoodsType> goodsTypes = GoodsTypeManager.GetAllGoodsType();
            lbGoodsType.DataSource = goodsTypes;
        }

        private void lbGoodsType_SelectedIndexChanged(object sender, EventArgs e)
        {
            // Keeps the type name box in step with the selection, so renaming starts from the
            // current name.
            txtGtName.Text = lbGoodsType.Text;
            LoadList();
        }

        protected override void ShowRecord(int id)
        {
            GoodsInfo goodsInfo = GoodsInfoManager.GetGoodsInfoById(id);
            txtGiName.Text = goodsInfo.GiName;
            txtGiPrice.Text = goodsInfo.GiPrice.ToString();
            txtGiUnit.Text = goodsInfo.GiUnit;
            txtGiPic.Text = goodsInfo.GiPic;
        }

        protected override string SaveRecord(int id)
        {
            // Goods must belong to a type, and CurrentTypeId would be 0 with no types.
            if (lbGoodsType.Items.Count == 0)
            {
                MessageBox.Show("请先增加商品类型！", "系统提示", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return null;
            }
            // The || stops at the first empty field, so only one warning is shown.
            if (IsEmpty(txtGiName, "请输入商品名称！") || IsEmpty(txtGiPrice, "请输入商品售价！"))
            {
                return null;
            }
            if (!double.TryParse(txtGiPrice.Text.Trim(), out double giPrice))
            {
                MessageBox.Show("请输入正确的商品售价！", "系统提示", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                txtGiPrice.Focus();
                return null;
            }
            // 库存只由进货、销售和送货改变，修改商品时保留原库存
            long giNumber = id == 0 ? 0 : GoodsInfoManager.GetGoodsInfoById(id).GiNumber;
            return GoodsInfoManager.AddOrUpdateGoodsInfo(new GoodsInfo
            {
                GiId = id,
                GtId = CurrentTypeId,
                GiName = txtGiName.Text.Trim(),
                GiPrice = giPrice,
                GiNumber = giNumber,
                GiUnit = txtGiUnit.Text.Trim(),
                GiPic = txtGiPic.Text.Trim()
            });
        }

        protected override int DeleteRecord(int id)
        {
            return GoodsInfoManager.DeleteGoodsInfo(id.ToString());
        }

        private void btnAddType_Click(object sender, EventArgs e)
        {
            if (IsEmpty(txtGtName, "请输入商品类型名称！"))
            {
                return;
            }
            // Any id above 0 means the trimmed name is already taken.
            if (GoodsTypeManager.GetTypeIdByTypeName(txtGtName.Text.Trim()) > 0)
            {
                MessageBox.Show("此商品类型已存在！", "系统提示", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return;
            }
            // The new type goes last: if the largest GtSort is 3 it gets 4.
            int result = GoodsTypeManager.AddGoodsType(new GoodsType { GtName = txtGtName.Text.Trim(), GtSort = GoodsTypeManager.GetGoodsTypeMaxSort() + 1 });
            ShowTypeResult(result > 0 ? "增加商品类型成功！" : "增加商品类型失败！");
        }

        private void btnUpdateType_Click(object sender, EventArgs e)
        {
            if (lbGoodsType.SelectedItem == null || IsEmpty(txtGtName, "请输入商品类型名称！"))
            {
                return;
            }
            int typeId = GoodsTypeManager.GetTypeIdByTypeName(txtGtName.Text.Trim());
            // Finding the name on the selected type itself is allowed, so saving an unchanged name
            // still reaches the update.
            if (typeId > 0 && typeId != CurrentTypeId)
            {
                MessageBox.Show("此商品类型已存在！", "系统提示", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return;
            }
            GoodsType goodsType = (GoodsType)lbGoodsType.SelectedItem;
            // Only the name changes; the id and GtSort come from the selected item.
            int result = GoodsTypeManager.UpateGoodsType(new GoodsType { GtId = goodsType.GtId, GtName = txtGtName.Text.Trim(), GtSort = goodsType.GtSort });
            ShowTypeResult(result > 0 ? "修改商品类型成功！" : "修改商品类型失败！");
        }

        /// <summary>
        /// 删除商品类型，该类型下的商品先移到第一个其他类型
        /// </summary>
        private void btnDeleteType_Click(object sender, EventArgs e)
        {
            if (lbGoodsType.SelectedItem == null || !Common.DeleteMessage())
            {
                return;
            }
            int typeId = CurrentTypeId;
            // The grid only holds the selected type's goods, so a non-empty grid means the type
            // still has goods.
            if (dgvList.RowCount > 0)
            {
                GoodsType other = null;
                // Takes the first other type in list order: with types A and B, deleting A moves
                // A's goods to B.
                foreach (GoodsType goodsType in lbGoodsType.Items)
                {
                    if (goodsType.GtId != typeId)
                    {
                        other = goodsType;
                        break;
                    }
                }
                if (other == null)
                {
                    MessageBox.Show("该类型下还有商品，请先删除商品！", "系统提示", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                    return;
                }
                // The goods are moved before the delete, so the type is empty when it is removed.
                GoodsInfoManager.UpdateGoodsInfoType(typeId, other.GtId);
            }
            ShowTypeResult(GoodsTypeManager.DeleteGoodsType(typeId) > 0 ? "删除商品类型成功！" : "删除商品类型失败！");
        }

        private void ShowTypeResult(string message)
        {
            MessageBox.Show(message, "系统提示", MessageBoxButtons.OK, MessageBoxIcon.Information);
            // Rebinding the types resets the selection, so the goods are then reloaded for
            // whichever type ends up selected.
            LoadGoodsTypes();
            LoadList();
        }
    }
}
