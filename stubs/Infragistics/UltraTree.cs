// Stand-in for Infragistics.Win.UltraWinTree: UltraTree, UltraTreeNode and their node collection
// (keyed nodes, GetNodeByKey, ActiveNode, AfterSelect with SelectEventArgs, Override), on a
// Windows Forms TreeView.
using System;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinTree
{
    public delegate void AfterNodeSelectEventHandler(object sender, SelectEventArgs e);

    public class SelectEventArgs : EventArgs
    {
        public SelectEventArgs(UltraTreeNode newSelection)
        {
            NewSelection = newSelection;
        }

        public UltraTreeNode NewSelection { get; private set; }
    }

    /// <summary>Settings that apply to the nodes of a tree.</summary>
    public class Override
    {
        /// <summary>
        /// Only stored: the TreeView underneath always selects a single node, whereas UltraTree
        /// selects none, one or many nodes as SelectionType says.
        /// </summary>
        public SelectType SelectionType { get; set; }
    }

    public class UltraTree : TreeView
    {
        private Override treeOverride = new Override();

        public UltraTree()
        {
            HideSelection = false;
        }

        public new event AfterNodeSelectEventHandler AfterSelect;

        public new TreeNodesCollection Nodes
        {
            get { return new TreeNodesCollection(base.Nodes); }
        }

        public UltraTreeNode ActiveNode
        {
            get { return SelectedNode as UltraTreeNode; }
            set { SelectedNode = value; }
        }

        public Override Override
        {
            get { return treeOverride; }
            set { treeOverride = value ?? new Override(); }
        }

        /// <summary>The node with this key at any level, or null.</summary>
        public UltraTreeNode GetNodeByKey(string key)
        {
            TreeNode[] found = base.Nodes.Find(key, true);
            return found.Length == 0 ? null : found[0] as UltraTreeNode;
        }

        protected override void OnAfterSelect(TreeViewEventArgs e)
        {
            base.OnAfterSelect(e);
            AfterNodeSelectEventHandler handler = AfterSelect;
            if (handler != null)
            {
                handler(this, new SelectEventArgs(e.Node as UltraTreeNode));
            }
        }
    }

    public class UltraTreeNode : TreeNode
    {
        public UltraTreeNode()
        {
        }

        public UltraTreeNode(string key, string text)
            : base(text)
        {
            Name = key;
        }

        public string Key
        {
            get { return Name; }
            set { Name = value; }
        }

        public new TreeNodesCollection Nodes
        {
            get { return new TreeNodesCollection(base.Nodes); }
        }

        /// <summary>Setting true makes this node the selected node of its tree.</summary>
        public bool Selected
        {
            get
            {
                return IsSelected;
            }
            set
            {
                // Setting false is ignored in this stub, whereas on Infragistics' UltraTreeNode it
                // takes the node out of the selection.
                if (value && TreeView != null)
                {
                    TreeView.SelectedNode = this;
                }
            }
        }
    }

    /// <summary>The nodes of a tree or of a node.</summary>
    public class TreeNodesCollection
    {
        private readonly TreeNodeCollection nodes;

        internal TreeNodesCollection(TreeNodeCollection nodes)
        {
            this.nodes = nodes;
        }

        public int Count
        {
            get { return nodes.Count; }
        }

        public UltraTreeNode this[int index]
        {
            get { return (UltraTreeNode)nodes[index]; }
        }

        public UltraTreeNode Add(string key, string text)
        {
            UltraTreeNode node = new UltraTreeNode(key, text);
            nodes.Add(node);
            return node;
        }

        public UltraTreeNode Add(UltraTreeNode node)
        {
            nodes.Add(node);
            return node;
        }

        public void Clear()
        {
            nodes.Clear();
        }
    }
}
