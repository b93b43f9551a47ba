/*
 * Shows a bookmark collection of pages and folders as a WinForms tree and keeps each node in step
 * with the item it stands for. Every FavoriteItem is stored in an ordered dictionary under a
 * tick-count key, and each TreeNode's Tag holds that key, so every operation finds its item
 * through node.Tag. Adding, editing, removing and drag-and-drop change both the node and the item;
 * after a move, syncNodePositionChange rewrites Index, ParentKey and ParentFullPath from the
 * node's new place. Saving first rebuilds the dictionary in depth-first tree order and writes it
 * as XML in UTF-16 bytes, and loading relies on that same order to rebuild the nodes. Clicks and
 * context menu commands raise FvNavigateRequired with a URL and a new-window flag.
 */
using System.Text;
using System.Windows.Forms;
using System;
using System.IO;
using System.Drawing;
using System.Collections.Generic;
using System.Xml;
using System.Xml.Serialization;
using NicoNico.Collections;

namespace FavoriteManage
{
    // お気に入りのページリストを取り扱うコントロールです。TreeView + 特殊機能として使用できます。
    public class FavoriteTreeView : TreeView
    {
        #region Visual Constants

        // ページを表すイメージへのインデックスです
        public const int IMAGE_INDEX_PAGE = 0;

        // フォルダが閉じている時のイメージへのインデックスです
        public const int IMAGE_INDEX_FOLDERCLOSED = 1;

        // フォルダが開いている時のイメージへのインデックスです
        public const int IMAGE_INDEX_FOLDEROPENED = 2;

        #endregion

        #region Serialization Constants

        // FavoriteTreeViewの実態（OrderedDictionary）がシリアライズされる時に、ページのノードにつけられるキーの先頭につけられる接頭辞です
        public static string KEY_HEADER_PAGE { get { return "FVP_"; } }


        // FavoriteTreeViewの実態（OrderedDictionary）がシリアライズされる時に、フォルダのノードにつけられるキーの先頭につけられる接頭辞です
        public static string KEY_HEADER_FOLDER { get { return "FVF_"; } }


        // シリアライズ時にフルパスの親キーとフォルダタイトルの前につけられる文字です
        public const char NAME_KEY_SEPARATOR = '_';

        #endregion

        // FavoriteTreeViewの実態です。
        private OrderedDictionary<long, FavoriteItem> favorites;

        // 指定URLが希望されたときに発生するイベントです。
        public event EventHandler<UrlEventArgs> FvNavigateRequired;


        #region Constructors

        /// <summary>
        /// The dictionary is created before InitializeComponent so it exists before any menu or
        /// mouse handler can look up a key.
        /// </summary>
        public FavoriteTreeView()
            : base()
        {
            this.favorites = new OrderedDictionary<long, FavoriteItem>();
            this.InitializeComponent();
        }

        #endregion

        #region Common Methods

        /// <summary>
        /// Builds a folder item and attaches it under target, or at the root when target is null.
        /// If target is a page, the folder goes into that page's parent instead, which is the root
        /// when the page has no parent, so pages never get children. Index is taken as the sibling
        /// count before the add, which equals the new node's position: a parent that already has 3
        /// children gives Index 3.
        /// </summary>
        public FavoriteItem FvAddFolder(string title, string comment, TreeNode target)
        {
            // The current tick count becomes the item's key, and createNodeFromItem copies it into
            // the node's Tag.
            long key = DateTime.Now.Ticks;

            FavoriteFolder item = new FavoriteFolder(key, title);
            item.Comment = comment;

            if (target != null)
            {
                // Tag holds the dictionary key of the target; a page target is replaced by its
                // parent node, which may be null.
                if (!favorites[(long)target.Tag].IsFolder)
                    target = target.Parent;

                if (target == null)
                {
                    item.ParentFullPath = string.Empty;
                    item.Index = Nodes.Count;
                }
                else
                {
                    item.ParentFullPath = target.FullPath;
                    item.Index = target.Nodes.Count;
                }
            }
            else
            {
                item.ParentFullPath = string.Empty;
                item.Index = Nodes.Count;
            }


            // createNodeFromItem also stores the node in item.RelationNode, which the dialog
            // overloads use to turn a chosen item back into a target node.
            TreeNode node = createNodeFromItem(item);
            this.favorites.Add(key, item);

            if (target == null)
            {
                this.Nodes.Add(node);
                // ParentKey 0 marks a root item, the same convention constructTree and
                // syncNodePositionChange use.
                item.ParentKey = 0;
            }
            else
            {
                target.Nodes.Add(node);
                item.ParentKey = (long)target.Tag;
                target.Expand();
            }

            return item;
        }

        /// <summary>
        /// Fills an AddItemDialog with the given title and comment and passes it the dictionary so
        /// the user can choose a location. It then hands the result to the four-argument overload,
        /// using the chosen item's node as the target. Returns null when the dialog is cancelled,
        /// or when the title is empty, in which case a message is shown first.
        /// </summary>
        public FavoriteItem FvAddFolder(string title, string comment)
        {
            // ダイアログを開いて、場所、タイトル、説明を手に入れる
            AddItemDialog dialog = new AddItemDialog(this);
            dialog.IsForFolder = true;
            dialog.TitleText = title;
            dialog.CommentText = comment;
            FavoriteItem item = null;

            if (dialog.ShowDialog(this, this.favorites) == DialogResult.OK)
            {
                if (dialog.TitleText.Length == 0)
                {
                    MessageBox.Show("タイトルを空にすることは出来ません。");
                }
                else
                {
                    FavoriteItem selected = dialog.Selected;
                    // When no location was selected the target is null, so the folder is added at
                    // the root.
                    item = this.FvAddFolder(dialog.TitleText, dialog.CommentText, selected != null ? selected.RelationNode : null);
                }
            }

            // The dialog is disposed on every path, including cancel and rejected input.
            dialog.Dispose();


            return item;
        }


        /// <summary>
        /// Same placement rules as the folder overload, but builds a FavoritePage that carries the
        /// URL; a page target again redirects the new page to that page's parent.
        /// </summary>
        public FavoriteItem FvAddItem(string title, string url, string comment, TreeNode target)
        {
            long key = DateTime.Now.Ticks;

            FavoritePage item = new FavoritePage(key, title, url);
            item.Comment = comment;

            if (target != null)
            {
                // The target's item is looked up by its Tag key; a page target is exchanged for
                // its parent node.
                if (!favorites[(long)target.Tag].IsFolder)
                    target = target.Parent;

                if (target == null)
                {
                    item.ParentFullPath = string.Empty;
                    item.Index = Nodes.Count;
                }
                else
                {
                    item.ParentFullPath = target.FullPath;
                    item.Index = target.Nodes.Count;
                }
            }
            else
            {
                item.ParentFullPath = string.Empty;
                item.Index = Nodes.Count;
            }


            TreeNode node = createNodeFromItem(item);
            this.favorites.Add(key, item);

            if (target == null)
            {
                this.Nodes.Add(node);
                item.ParentKey = 0;
            }
            else
            {
                target.Nodes.Add(node);
                item.ParentKey = (long)target.Tag;
                target.Expand();
            }

            return item;
        }

        /// <summary>
        /// Dialog overload for pages: both URL and title must be non-empty, otherwise a message is
        /// shown and null is returned.
        /// </summary>
        public FavoriteItem FvAddItem(string title, string url, string comment)
        {
            // ダイアログを開いて、場所、タイトル、説明を手に入れる
            AddItemDialog dialog = new AddItemDialog(this);
            dialog.IsForFolder = false;
            dialog.TitleText = title;
            dialog.UrlText = url;
            dialog.CommentText = comment;
            FavoriteItem item = null;

            if (dialog.ShowDialog(this, this.favorites) == DialogResult.OK)
            {
                if (dialog.UrlText.Length == 0 || dialog.TitleText.Length == 0)
                {
                    MessageBox.Show("内容を空にすることは出来ません");
                }
                else
                {
                    FavoriteItem selected = dialog.Selected;
                    item = this.FvAddItem(dialog.TitleText, dialog.UrlText, dialog.CommentText, selected != null ? selected.RelationNode : null);
                }
            }

            dialog.Dispose();


            return item;
        }

        /// <summary>
        /// Removes tn's item from the dictionary and, only if that key was present, removes its
        /// descendants and the node itself. Returns false without touching the tree when the key is
        /// not found.
        /// </summary>
        public bool FvRemoveItem(TreeNode tn)
        {
            if (this.favorites.Remove((long)tn.Tag))
            {
                if (tn.Nodes.Count != 0)
                {
                    // Children are visited from the last index down, so removing one does not
                    // shift the positions of those not yet visited.
                    for (int i = tn.Nodes.Count - 1; i >= 0; i--)
                        this.FvRemoveItem(tn.Nodes[i]);
                }

                
                // The sibling collection is taken before the node is removed, because a removed
                // node no longer has a Parent; the remaining siblings are then resynced so their
                // Index values close the gap.
                TreeNodeCollection tnc;
                if (tn.Parent == null)
                {
                    tnc = this.Nodes;
                }
                else
                {
                    tnc = tn.Parent.Nodes;
                }

                this.Nodes.Remove(tn);

                foreach (TreeNode node in tnc)
                    syncNodePositionChange(node);

                return true;
            }
            else
                return false;
        }

        /// <summary>
        /// Writes the new values into the item and the node. The URL argument is ignored for
        /// folders. The tooltip follows the same rule as createNodeFromItem: the comment if it is
        /// non-empty, otherwise title plus newline plus URL for a page, otherwise just the title.
        /// Always returns true.
        /// </summary>
        public bool FvEditItem(TreeNode tn, string title, string url, string comment)
        {
            FavoriteItem item = this.favorites[(long)tn.Tag];
            item.Title = title;
            if (!item.IsFolder)
                ((FavoritePage)item).Url = url;
            item.Comment = comment;

            tn.Text = item.Title;
            if (item.Comment != string.Empty)
            {
                tn.ToolTipText = item.Comment;
            }
            else if (item.Type == FavoriteItemType.Page)
            {
                tn.ToolTipText =  item.Title + "\n" + ((FavoritePage)item).Url;
            }
            else
            {
                tn.ToolTipText = item.Title;
            }

            return true;
        }

        /// <summary>
        /// Opens an EditDialog filled from the item; folders get an empty URL and are not required
        /// to have one. Returns true whenever the lookup gives an item, even if the dialog is
        /// cancelled or the input is rejected, and false only when the lookup yields null.
        /// </summary>
        public bool FvEditItem(TreeNode tn)
        {
            FavoriteItem item = this.favorites[(long)tn.Tag];
            
            if (item != null)
            {
                // ダイアログを開いて、タイトル、URL、説明を手に入れる
                EditDialog dialog = new EditDialog();
                dialog.IsForFolder = item.IsFolder;

                if (item.Type == FavoriteItemType.Page)
                    dialog.UrlText = ((FavoritePage)item).Url;
                else
                    dialog.UrlText = "";
                dialog.TitleText = item.Title;
                dialog.CommentText = item.Comment;

                if (dialog.ShowDialog(this) == DialogResult.OK)
                {
                    // A page needs both URL and title; a folder needs only a title.
                    if ((!item.IsFolder && dialog.UrlText.Length == 0) || dialog.TitleText.Length == 0)
                    {
                        MessageBox.Show("内容を空にすることは出来ません");
                    }
                    else
                    {
                        this.FvEditItem(tn, dialog.TitleText, dialog.UrlText, dialog.CommentText);
                    }
                }

                dialog.Dispose();

                return true;

            }
            return false;
        }

        /// <summary>
        /// Returns the item whose key is in tn.Tag.
        /// </summary>
        public FavoriteItem FvGetItem(TreeNode tn)
        {
            FavoriteItem item = this.favorites[(long)tn.Tag];

            return item;
        }


        #endregion

        #region Save/Load Methods

        /// <summary>
        /// recreateForSave runs first so the dictionary order matches the tree's depth-first order,
        /// which constructTree needs on load. Because it runs before the path check, a relative
        /// path still reorders the dictionary before ArgumentException is thrown.
        /// </summary>
        public bool FvSaveFavorite(string savepath)
        {
            this.recreateForSave();

            if (!Path.IsPathRooted(savepath))
            {
                throw new ArgumentException("引数のパスは無効です");
            }

            string serialization;
            using (StringWriter sw = new StringWriter())
            {
                // 一旦文字列にシリアライズ
                XmlSerializer xs = new XmlSerializer(this.favorites.GetType());
                // The dictionary is serialized as a whole, using its runtime type, into an
                // in-memory string.
                xs.Serialize(sw, this.favorites);
                serialization = sw.ToString();
            }

            // 文字列をUnicodeのバイト配列に変換
            byte[] UnicodeText = Encoding.Unicode.GetBytes(serialization);

            // バイナリとして下記で保存
            using (FileStream fs = new FileStream(savepath, FileMode.Create, FileAccess.Write))
            {
                // BinaryWriter.Write(byte[]) writes the raw bytes with no length prefix, so the
                // file holds exactly the UTF-16 little-endian text from GetBytes, with no byte
                // order mark.
                using (BinaryWriter bw = new BinaryWriter(fs, Encoding.Unicode))
                {
                    bw.Write(UnicodeText);
                }
            }

            return true;
        }

        /// <summary>
        /// Reads the whole file as UTF-16 text and deserializes it into a new dictionary. Only on
        /// success does it rebuild the nodes and replace the live dictionary. Errors from opening
        /// or reading the file are thrown before the try and reach the caller; errors during
        /// deserialization show a message, return false and leave the current tree as it was.
        /// </summary>
        public bool FvLoadFavorite(string filepath)
        {
            string loaded = string.Empty;


            using (FileStream fs = new FileStream(filepath, FileMode.Open, FileAccess.Read))
            {
                using (BinaryReader br = new BinaryReader(fs, Encoding.Unicode))
                {
                    // The whole file is read in one call; the encoding passed to BinaryReader
                    // plays no part in ReadBytes.
                    byte[] readBytes = br.ReadBytes((int)fs.Length);

                    loaded = Encoding.Unicode.GetString(readBytes);
                }
            }

            OrderedDictionary<long, FavoriteItem> readDictionary = null;
            try
            {
                XmlSerializer xs = new XmlSerializer(this.favorites.GetType());
                using (StringReader sr = new StringReader(loaded))
                {
                    XmlReaderSettings settings = new XmlReaderSettings();
                    // DTDs are ignored and no resolver is set, so the reader fetches no outside
                    // entities while parsing.
                    settings.DtdProcessing = DtdProcessing.Ignore;
                    settings.XmlResolver = null;
                    using (XmlReader xr = XmlReader.Create(sr, settings))
                    {
                        readDictionary = (OrderedDictionary<long, FavoriteItem>)xs.Deserialize(xr);
                    }
                }
            }
            catch (IOException ex)
            {
                MessageBox.Show("ファイルの読み込みに失敗しました\n" + ex.Message);
                return false;
            }
            catch (Exception ex)
            {
                MessageBox.Show("読み込み中に異常を感知しました\n" + ex.Message);
                return false;
            }

            if (readDictionary == null)
                return false;

            // Rebuilding the nodes also sets each loaded item's RelationNode; only then do the
            // loaded items become the live dictionary.
            this.constructTree(readDictionary);

            this.favorites = readDictionary;

            return true;
        }



        #endregion

        #region Event Methods

        /// <summary>
        /// Raises FvNavigateRequired only when it has subscribers; newWindow is true for middle
        /// clicks and the open-in-new-tab command.
        /// </summary>
        protected void OnFvNavigateRequired(string url, bool newWindow)
        {
            if (this.FvNavigateRequired != null)
            {
                this.FvNavigateRequired(this, new UrlEventArgs(url, newWindow));
            }
        }



        #endregion

        #region SubEvents

        /// <summary>
        /// A middle-button press on a page label asks for the page's URL in a new window; presses
        /// on folders or empty space do nothing extra.
        /// </summary>
        protected override void OnMouseDown(MouseEventArgs e)
        {
            if (e.Button == MouseButtons.Middle)
            {
                TreeNode pageNode = this.GetNodeAt(e.Location);
                if (pageNode != null)
                {
                    // The Bounds check keeps only points inside the node's label rectangle and
                    // treats anything else as empty space.
                    if (!pageNode.Bounds.Contains(e.Location))
                        pageNode = null;
                }


                if (pageNode != null)
                {
                    FavoriteItem item = this.favorites[(long)pageNode.Tag];

                    if (!item.IsFolder)
                    {
                        this.OnFvNavigateRequired(((FavoritePage)item).Url, true);
                    }
                }
            }

            base.OnMouseDown(e);
        }

        /// <summary>
        /// A left click on a page label navigates in the same window. A click of any button outside
        /// every label clears the selection.
        /// </summary>
        protected override void OnMouseClick(MouseEventArgs e)
        {
            TreeNode pageNode = this.GetNodeAt(e.Location);
            if (pageNode != null)
            {
                if (!pageNode.Bounds.Contains(e.Location))
                    pageNode = null;
            }


            if (pageNode != null)
            {
                if (e.Button == MouseButtons.Left)
                {
                    FavoriteItem item = this.favorites[(long)pageNode.Tag];

                    if (!item.IsFolder)
                    {
                        this.OnFvNavigateRequired(((FavoritePage)item).Url, false);
                    }
                }
            }
            else
            {
                this.SelectedNode = null;
            }

            base.OnMouseClick(e);
        }

        /// <summary>
        /// On right-button release, a label hit selects the node and rebuilds ctxOnPage for it.
        /// Otherwise ctxMain, the root-level menu, is shown.
        /// </summary>
        protected override void OnMouseUp(MouseEventArgs e)
        {
            if (e.Button == MouseButtons.Right)
            {
                TreeNode pageNode = this.GetNodeAt(e.Location);
                if (pageNode != null)
                {
                    if (!pageNode.Bounds.Contains(e.Location))
                        pageNode = null;
                }


                if (pageNode != null)
                {
                    this.SelectedNode = pageNode;

                    ctxOnPage.Items.Clear();
                    // The menu is chosen by the node's image index rather than the item type:
                    // pages get the open commands, folders only create, edit and delete.
                    if (pageNode.ImageIndex == IMAGE_INDEX_PAGE)
                    {
                        ctxOnPage.Items.Add(this.tsmiOnItem_Open);
                        ctxOnPage.Items.Add(this.tsmiOnItem_OpenNew);
                        ctxOnPage.Items.Add(this.toolStripSeparator1);
                        ctxOnPage.Items.Add(this.tsmiOnItem_CreateFolder);
                        ctxOnPage.Items.Add(this.toolStripSeparator2);
                        ctxOnPage.Items.Add(this.tsmiOnItem_Edit);
                        ctxOnPage.Items.Add(this.tsmiOnItem_Delete);
                        // The clicked node is stored in the menu's Tag so ctxOnPage_ItemClicked
                        // knows which node the command is for.
                        ctxOnPage.Tag = pageNode;
                        ctxOnPage.Show(this, e.Location);
                    }
                    else
                    {
                        ctxOnPage.Items.Add(this.tsmiOnItem_CreateFolder);
                        ctxOnPage.Items.Add(this.toolStripSeparator2);
                        ctxOnPage.Items.Add(this.tsmiOnItem_Edit);
                        ctxOnPage.Items.Add(this.tsmiOnItem_Delete);
                        ctxOnPage.Tag = pageNode;
                        ctxOnPage.Show(this, e.Location);
                    }
                }
                else
                {
                    ctxMain.Show(this, e.Location);
                }
            }

            base.OnMouseUp(e);
        }

        protected override void OnDragEnter(DragEventArgs e)
        {
            base.OnDragEnter(e);
        }

        /// <summary>
        /// Selects and focuses the dragged node, then blocks in DoDragDrop until the drop ends; the
        /// returned effect says whether it was a move.
        /// </summary>
        protected override void OnItemDrag(ItemDragEventArgs e)
        {
            this.SelectedNode = (TreeNode)e.Item;
            this.Focus();

            DragDropEffects dde = this.DoDragDrop(e.Item, DragDropEffects.All);
            if ((dde & DragDropEffects.Move) == DragDropEffects.Move)
            {
                this.Nodes.Remove((TreeNode)e.Item);
            }

            base.OnItemDrag(e);
        }

        /// <summary>
        /// Chooses Copy when the Ctrl key bit (8) of KeyState is set and copying is allowed,
        /// otherwise Move when allowed. It then cancels the effect unless the pointer is over a
        /// label that is neither the dragged node nor one of its descendants.
        /// </summary>
        protected override void OnDragOver(DragEventArgs e)
        {
            if (e.Data.GetDataPresent(typeof(TreeNode)))
            {
                if ((e.KeyState & 8) == 8 && ((e.AllowedEffect & DragDropEffects.Copy) == DragDropEffects.Copy))
                {
                    e.Effect = DragDropEffects.Copy;
                }
                else if ((e.AllowedEffect & DragDropEffects.Move) == DragDropEffects.Move)
                {
                    e.Effect = DragDropEffects.Move;
                }
                else
                {
                    e.Effect = DragDropEffects.None;
                }
            }
            else
            {
                e.Effect = DragDropEffects.None;
            }

            if (e.Effect != DragDropEffects.None)
            {

                Point pt = this.PointToClient(new Point(e.X, e.Y));
                TreeNode pageNode = this.GetNodeAt(pt);
                if (pageNode != null)
                {
                    if (!pageNode.Bounds.Contains(pt))
                        pageNode = null;
                }
                

                TreeNode targetNode = (TreeNode)e.Data.GetData(typeof(TreeNode));

                // isChildNode(targetNode, pageNode) is true when pageNode lies under the dragged
                // node; dropping there would put a folder inside itself.
                if (pageNode != null && pageNode != targetNode && !isChildNode(targetNode, pageNode))
                {
                    // Selecting the node under the pointer serves as drop-target highlighting.
                    if (!pageNode.IsSelected)
                        this.SelectedNode = pageNode;
                }
                else
                {
                    e.Effect = DragDropEffects.None;
                }
            }

            base.OnDragOver(e);
        }

        /// <summary>
        /// Dropping on a folder appends the dragged node as that folder's last child; dropping on a
        /// page inserts it before that page among the page's siblings. Afterwards both the
        /// destination and the source sibling lists are resynced so every moved item's position
        /// data matches the tree.
        /// </summary>
        protected override void OnDragDrop(DragEventArgs e)
        {
            if (e.Data.GetDataPresent(typeof(TreeNode)))
            {
                Point pt = this.PointToClient(new Point(e.X, e.Y));
                TreeNode targetNode = (TreeNode)e.Data.GetData(typeof(TreeNode));
                TreeNode pageNode = this.GetNodeAt(pt);
                if (pageNode != null)
                {
                    if (!pageNode.Bounds.Contains(pt))
                        pageNode = null;
                }

                if (pageNode != null && pageNode != targetNode && !isChildNode(targetNode, pageNode))
                {
                    TreeNodeCollection src;
                    if (targetNode.Parent != null)
                        src = targetNode.Parent.Nodes;
                    else src = this.Nodes;

                    // Clone copies Text, Tag and child nodes, so the clone still maps to the same
                    // dictionary key, and the resync points RelationNode at the clone.
                    TreeNode n = (TreeNode)targetNode.Clone();

                    if (pageNode.ImageIndex != FavoriteTreeView.IMAGE_INDEX_PAGE)
                    {
                        src.Remove(targetNode);
                        pageNode.Nodes.Add(n);

                        foreach (TreeNode node in pageNode.Nodes)
                            syncNodePositionChange(node);

                        // The collections are compared by reference; a move within one folder
                        // needs only one resync pass.
                        if (src != pageNode.Nodes)
                            foreach (TreeNode node in src)
                                syncNodePositionChange(node);

                    }
                    else
                    {
                        TreeNodeCollection dest;
                        if (pageNode.Parent != null)
                            dest = pageNode.Parent.Nodes;
                        else dest = this.Nodes;

                        // The index is read before the source node is removed. With siblings A, B,
                        // C and A dropped on C, insertAt is 2; after removal the list is B, C, and
                        // inserting at 2 gives B, C, A.
                        int insertAt = dest.IndexOf(pageNode);

                        src.Remove(targetNode);
                        dest.Insert(insertAt, n);

                        foreach (TreeNode node in dest)
                            syncNodePositionChange(node);

                        if (src != dest)
                            foreach (TreeNode node in src)
                                syncNodePositionChange(node);

                    }

                    pageNode.Expand();
                    this.SelectedNode = n;
                }
                else
                {
                    e.Effect = DragDropEffects.None;
                }
            }
            else
            {
                e.Effect = DragDropEffects.None;
            }

            base.OnDragDrop(e);
        }

        #endregion

        #region Utility Methods

        /// <summary>
        /// Builds a node for an item: Tag holds the key, and Name is the page or folder prefix plus
        /// the key. Images and tooltip are set by kind. Items that are neither folders nor pages
        /// get only Text and Tag. The node is also stored in item.RelationNode.
        /// </summary>
        private TreeNode createNodeFromItem(FavoriteItem item)
        {

            TreeNode tn = new TreeNode();
            tn.Text = item.Title;
            tn.Tag = item.AccessKey;

            if (item.IsFolder)
            {
                tn.ImageIndex = FavoriteTreeView.IMAGE_INDEX_FOLDERCLOSED;
                tn.SelectedImageIndex = FavoriteTreeView.IMAGE_INDEX_FOLDERCLOSED;
                tn.Name = KEY_HEADER_FOLDER + item.AccessKey.ToString();

                if (item.Comment == string.Empty)
                {
                    tn.ToolTipText = item.Title;
                }
                else
                {
                    tn.ToolTipText = item.Comment;
                }

                // The folder's saved expanded state is applied to the new node.
                if (((FavoriteFolder)item).IsExpanded)
                {
                    tn.Expand();
                }
            }
            else
            {
                if (item.Type == FavoriteItemType.Page)
                {

                    tn.ImageIndex = FavoriteTreeView.IMAGE_INDEX_PAGE;
                    tn.SelectedImageIndex = FavoriteTreeView.IMAGE_INDEX_PAGE;
                    tn.Name = KEY_HEADER_PAGE + item.AccessKey.ToString();
                    if (item.Comment == string.Empty)
                    {
                        tn.ToolTipText = item.Title + "\n" + ((FavoritePage)item).Url;
                    }
                    else
                    {
                        tn.ToolTipText = item.Comment;
                    }
                }
            }

            item.RelationNode = tn;

            return tn;
        }


        /// <summary>
        /// TreeViewノードのFullPathと、実態を参照してる要素の(親)パスが違う時に修正する
        /// </summary>
        /// <param name="node">差異をチェックするノード</param>
        private void syncNodePositionChange(TreeNode node)
        {
            // Copies the node's current Index, parent key and parent path into its item, then
            // recurses into children, because a descendant's ParentFullPath changes when any
            // ancestor moves.
            FavoriteItem item = this.favorites[(long)node.Tag];
            item.Index = node.Index;
            item.RelationNode = node;

            TreeNode parent = node.Parent;
            if (parent == null)
            {
                item.ParentKey = 0;
                item.ParentFullPath = string.Empty;
            }
            else
            {
                item.ParentKey = (long)parent.Tag;
                item.ParentFullPath = parent.FullPath;
            }

            foreach (TreeNode child in node.Nodes)
                syncNodePositionChange(child);
        }

        /// <summary>
        /// TreeViewの実態をコンパイルする
        /// </summary>
        private bool constructTree(OrderedDictionary<long, FavoriteItem> collection)
        {
            // Rebuilds the nodes from an ordered dictionary that must list every folder right
            // before its descendants, as make produces. current is the folder that most recently
            // opened, and the stack holds the folders outside it. Example: root folder F, then its
            // page P, its folder G, G's page Q, then F's page R. Q attaches to current G; R does
            // not match G, so F is popped from the stack and R goes under F.
            this.Nodes.Clear();

            TreeNode current = null;
            TreeNode responseTarget = null;
            Stack<TreeNode> treeNodeStack = new Stack<TreeNode>();
            foreach (KeyValuePair<long, FavoriteItem> item in collection)
            {
                // A root item resets the stack because no earlier folder can be an ancestor of
                // what follows.
                if (item.Value.ParentKey == 0)
                {
                    treeNodeStack.Clear();
                    responseTarget = createNodeFromItem(item.Value);
                    Nodes.Add(responseTarget);
                }
                else if (item.Value.ParentKey == (long)current.Tag)
                {
                    responseTarget = createNodeFromItem(item.Value);
                    current.Nodes.Add(responseTarget);
                }
                else
                {
                    // Folders are popped until one matches the item's parent key; this is how the
                    // walk climbs back out of nested folders.
                    while (treeNodeStack.Count > 0)
                    {
                        current = treeNodeStack.Pop();

                        if(item.Value.ParentKey == (long)current.Tag)
                        {
                            responseTarget = createNodeFromItem(item.Value);
                            current.Nodes.Add(responseTarget);
                            break;
                        }

                    }
                }
                
                if(item.Value.IsFolder)
                {
                    // The outer folder is pushed so a later item can climb back to it, and the new
                    // folder becomes current for the items that follow.
                    treeNodeStack.Push(current);
                    current = responseTarget;
                }
            }
            
            
            return true;
        }

        /// <summary>
        /// TreeViewノードをシリアライズ可能な順序に変換する
        /// </summary>
        private bool recreateForSave()
        {

            // Builds a new dictionary that holds the same items in pre-order from the visible
            // nodes. On any exception it shows the message, keeps the old dictionary and returns
            // false; FvSaveFavorite does not check this result.
            OrderedDictionary<long, FavoriteItem> addMe;

            try
            {
                addMe = new OrderedDictionary<long, FavoriteItem>(favorites.Count);
                make(addMe, this.Nodes);
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message);
                return false;
            }

            favorites = addMe;
            return true;
        }

        /// <summary>
        /// TreeView要素を保存用OrderedDictionaryに値渡しする
        /// </summary>
        private void make(OrderedDictionary<long, FavoriteItem> addTarget, TreeNodeCollection source)
        {
            // Adds each node's item before descending into it, so a folder always comes before its
            // contents, which is the order constructTree expects.
            FavoriteItem fd;
            foreach (TreeNode tn in source)
            {
                fd = this.favorites[(long)tn.Tag];

                addTarget.Add(fd.AccessKey, fd);

                if (fd.IsFolder)
                {
                    make(addTarget, tn.Nodes);
                }
            }
        }


        /// <summary>
        /// 指定親要素・それらの子要素に指定子要素が含まれているか検査する
        /// </summary>
        private static bool isChildNode(TreeNode parent, TreeNode child)
        {
            // Walks up from child and returns true when parent is any ancestor, not only the
            // direct parent; reaching a root returns false.
            if (child.Parent == parent)
            {
                return true;
            }
            else
            {
                if (child.Parent != null)
                {
                    return isChildNode(parent, child.Parent);
                }
            }

            return false;
        }

        #endregion

        #region Designer

        private System.ComponentModel.IContainer components;
        private ImageList imageList1;
        private ContextMenuStrip ctxMain;
        private ToolStripMenuItem tsmiMain_NewForlder;
        private ToolStripMenuItem tsmiMain_NewPage;
        private ContextMenuStrip ctxOnPage;
        private ToolStripMenuItem tsmiOnItem_Open;
        private ToolStripMenuItem tsmiOnItem_OpenNew;
        private ToolStripSeparator toolStripSeparator1;
        private ToolStripMenuItem tsmiOnItem_CreateFolder;
        private ToolStripMenuItem tsmiOnItem_Edit;
        private ToolStripMenuItem tsmiOnItem_Delete;
        private ToolStripSeparator toolStripSeparator2;

        /// <summary>
        /// The image list entries are in the order of the IMAGE_INDEX constants: 0 page, 1 closed
        /// folder, 2 open folder. ctxMain is set as the control's default context menu.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FavoriteTreeView));
            this.imageList1 = new System.Windows.Forms.ImageList(this.components);
            this.ctxMain = new System.Windows.Forms.ContextMenuStrip(this.components);
            this.tsmiMain_NewForlder = new System.Windows.Forms.ToolStripMenuItem();
            this.tsmiMain_NewPage = new System.Windows.Forms.ToolStripMenuItem();
            this.ctxOnPage = new System.Windows.Forms.ContextMenuStrip(this.components);
            this.tsmiOnItem_Open = new System.Windows.Forms.ToolStripMenuItem();
            this.tsmiOnItem_OpenNew = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripSeparator1 = new System.Windows.Forms.ToolStripSeparator();
            this.tsmiOnItem_CreateFolder = new System.Windows.Forms.ToolStripMenuItem();
            this.toolStripSeparator2 = new System.Windows.Forms.ToolStripSeparator();
            this.tsmiOnItem_Edit = new System.Windows.Forms.ToolStripMenuItem();
            this.tsmiOnItem_Delete = new System.Windows.Forms.ToolStripMenuItem();
            this.ctxMain.SuspendLayout();
            this.ctxOnPage.SuspendLayout();
            this.SuspendLayout();
            // 
            // imageList1
            // 
            this.imageList1.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("imageList1.ImageStream")));
            this.imageList1.TransparentColor = System.Drawing.Color.Magenta;
            this.imageList1.Images.SetKeyName(0, "NewDocument.bmp");
            this.imageList1.Images.SetKeyName(1, "FolderClosed.bmp");
            this.imageList1.Images.SetKeyName(2, "FolderOpen.bmp");
            // 
            // ctxMain
            // 
            this.ctxMain.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.tsmiMain_NewForlder,
            this.tsmiMain_NewPage});
            this.ctxMain.Name = "ctxMain";
            this.ctxMain.Size = new System.Drawing.Size(207, 48);
            this.ctxMain.ItemClicked += new System.Windows.Forms.ToolStripItemClickedEventHandler(this.ctxMain_ItemClicked);
            // 
            // tsmiMain_NewForlder
            // 
            this.tsmiMain_NewForlder.Name = "tsmiMain_NewForlder";
            this.tsmiMain_NewForlder.Size = new System.Drawing.Size(206, 22);
            this.tsmiMain_NewForlder.Text = "ルートに新しいフォルダを作成";
            // 
            // tsmiMain_NewPage
            // 
            this.tsmiMain_NewPage.Name = "tsmiMain_NewPage";
            this.tsmiMain_NewPage.Size = new System.Drawing.Size(206, 22);
            this.tsmiMain_NewPage.Text = "ルートに新しいページを作成";
            // 
            // ctxOnPage
            // 
            this.ctxOnPage.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.tsmiOnItem_Open,
            this.tsmiOnItem_OpenNew,
            this.toolStripSeparator1,
            this.tsmiOnItem_CreateFolder,
            this.toolStripSeparator2,
            this.tsmiOnItem_Edit,
            this.tsmiOnItem_Delete});
            this.ctxOnPage.Name = "ctxOnItem";
            this.ctxOnPage.Size = new System.Drawing.Size(147, 126);
            this.ctxOnPage.ItemClicked += new System.Windows.Forms.ToolStripItemClickedEventHandler(this.ctxOnPage_ItemClicked);
            // 
            // tsmiOnItem_Open
            // 
            this.tsmiOnItem_Open.Name = "tsmiOnItem_Open";
            this.tsmiOnItem_Open.Size = new System.Drawing.Size(146, 22);
            this.tsmiOnItem_Open.Text = "開く";
            // 
            // tsmiOnItem_OpenNew
            // 
            this.tsmiOnItem_OpenNew.Name = "tsmiOnItem_OpenNew";
            this.tsmiOnItem_OpenNew.Size = new System.Drawing.Size(146, 22);
            this.tsmiOnItem_OpenNew.Text = "新しいタブで開く";
            // 
            // toolStripSeparator1
            // 
            this.toolStripSeparator1.Name = "toolStripSeparator1";
            this.toolStripSeparator1.Size = new System.Drawing.Size(143, 6);
            // 
            // tsmiOnItem_CreateFolder
            // 
            this.tsmiOnItem_CreateFolder.Name = "tsmiOnItem_CreateFolder";
            this.tsmiOnItem_CreateFolder.Size = new System.Drawing.Size(146, 22);
            this.tsmiOnItem_CreateFolder.Text = "フォルダを作製";
            // 
            // toolStripSeparator2
            // 
            this.toolStripSeparator2.Name = "toolStripSeparator2";
            this.toolStripSeparator2.Size = new System.Drawing.Size(143, 6);
            // 
            // tsmiOnItem_Edit
            // 
            this.tsmiOnItem_Edit.Name = "tsmiOnItem_Edit";
            this.tsmiOnItem_Edit.Size = new System.Drawing.Size(146, 22);
            this.tsmiOnItem_Edit.Text = "編集";
            // 
            // tsmiOnItem_Delete
            // 
            this.tsmiOnItem_Delete.Name = "tsmiOnItem_Delete";
            this.tsmiOnItem_Delete.Size = new System.Drawing.Size(146, 22);
            this.tsmiOnItem_Delete.Text = "削除";
            // 
            // FavoriteTreeView
            // 
            this.AllowDrop = true;
            this.ContextMenuStrip = this.ctxMain;
            this.HideSelection = false;
            this.ImageIndex = 0;
            this.ImageList = this.imageList1;
            this.LineColor = System.Drawing.Color.Black;
            this.SelectedImageIndex = 0;
            this.ctxMain.ResumeLayout(false);
            this.ctxOnPage.ResumeLayout(false);
            this.ResumeLayout(false);

        }

        /// <summary>
        /// Root-level commands: each opens an EditDialog with default values, checks that the
        /// required fields are non-empty, and adds the new folder or page at the root by passing a
        /// null target.
        /// </summary>
        private void ctxMain_ItemClicked(object sender, ToolStripItemClickedEventArgs e)
        {
            if (e.ClickedItem == this.tsmiMain_NewForlder)
            {
                EditDialog dialog = new EditDialog();
                dialog.IsForFolder = true;
                dialog.TitleText = "NewFolder";
                dialog.CommentText = "";


                if (dialog.ShowDialog(this) == DialogResult.OK)
                {
                    if (dialog.TitleText.Length == 0)
                    {
                        MessageBox.Show("内容を空にすることは出来ません");
                    }
                    else
                    {
                        this.FvAddFolder(dialog.TitleText, dialog.CommentText, null);
                    }
                }

                dialog.Dispose();

            }
            else if (e.ClickedItem == this.tsmiMain_NewPage)
            {
                EditDialog dialog = new EditDialog();
                dialog.IsForFolder = false;
                dialog.TitleText = "NewPage";
                dialog.UrlText = "http://www.nicovideo.jp/";
                dialog.CommentText = "";


                if (dialog.ShowDialog(this) == DialogResult.OK)
                {
                    if (dialog.UrlText.Length == 0 || dialog.TitleText.Length == 0)
                    {
                        MessageBox.Show("内容を空にすることは出来ません");
                    }
                    else
                    {
                        this.FvAddItem(dialog.TitleText, dialog.UrlText, dialog.CommentText, null);
                    }
                }

                dialog.Dispose();

            }
        }

        /// <summary>
        /// Runs the command chosen from ctxOnPage on the node that OnMouseUp stored in the menu's
        /// Tag. Creating a folder on a page places it in the page's parent, following the rule in
        /// FvAddFolder. Deleting asks for confirmation only when the node has children.
        /// </summary>
        private void ctxOnPage_ItemClicked(object sender, ToolStripItemClickedEventArgs e)
        {
            TreeNode tn = ctxOnPage.Tag as TreeNode;

            if (e.ClickedItem == this.tsmiOnItem_Open)
            {
                if (tn != null)
                {
                    FavoriteItem item = this.favorites[(long)tn.Tag];

                    if (item.Type == FavoriteItemType.Page)
                    {
                        this.OnFvNavigateRequired(((FavoritePage)item).Url, false);
                    }
                }

            }
            else if (e.ClickedItem == this.tsmiOnItem_OpenNew)
            {

                FavoriteItem item = this.favorites[(long)tn.Tag];

                if (item.Type == FavoriteItemType.Page)
                {
                    this.OnFvNavigateRequired(((FavoritePage)item).Url, true);
                }
            }
            else if (e.ClickedItem == this.tsmiOnItem_CreateFolder)
            {
                if (tn != null)
                {
                    this.FvAddFolder("NewFolder", "", tn);
                }
            }
            else if (e.ClickedItem == this.tsmiOnItem_Edit)
            {
                if (tn != null)
                {
                    this.FvEditItem(tn);
                }
            }
            else if (e.ClickedItem == this.tsmiOnItem_Delete)
            {
                if (tn != null)
                {
                    if (tn.Nodes.Count != 0)
                    {
                        if (MessageBox.Show("このフォルダを削除すると、下位の全ての要素が削除されます。\n\n本当に削除しますか？", "フォルダの削除", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) == DialogResult.Cancel)
                            return;
                    }

                    this.FvRemoveItem(tn);
                }
            }
            // The Tag is cleared after each command so the next menu use starts without a node
            // until OnMouseUp sets one again.
            ctxOnPage.Tag = null;
        }

        #endregion
    }
}
