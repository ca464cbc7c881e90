// Stand-in for DevExpress.XtraNavBar: NavBarControl shows its groups (expanded as set) with their item links as a
// tree; a click on a link raises LinkClicked with that link (its ItemName is the item's Name).
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace DevExpress.XtraNavBar
{
    public class NavBarItem
    {
        public string Caption { get; set; }
        public string Name { get; set; }
        public Image LargeImage { get; set; }
    }

    public class NavBarItemLink
    {
        internal readonly NavBarItem Item;
        public NavBarItemLink(NavBarItem item) { Item = item; }
        public string ItemName => Item.Name;
    }

    public class NavBarGroup
    {
        public string Caption { get; set; }
        public string Name { get; set; }
        public bool Expanded { get; set; }
        public List<NavBarItemLink> ItemLinks { get; } = new List<NavBarItemLink>();
    }

    public class NavBarLinkEventArgs : EventArgs
    {
        public NavBarLinkEventArgs(NavBarItemLink link) { Link = link; }
        public NavBarItemLink Link { get; }
    }
    public delegate void NavBarLinkEventHandler(object sender, NavBarLinkEventArgs e);

    public class OptionsNavPane { public int ExpandedWidth { get; set; } }

    public class NavBarControl : TreeView, ISupportInitialize
    {
        public NavBarControl() { ShowLines = false; HotTracking = true; FullRowSelect = true; }
        public List<NavBarGroup> Groups { get; } = new List<NavBarGroup>();
        public List<NavBarItem> Items { get; } = new List<NavBarItem>();
        public NavBarGroup ActiveGroup { get; set; }
        public string ContentButtonHint { get; set; }
        public OptionsNavPane OptionsNavPane { get; } = new OptionsNavPane();
        public ViewInfo.XP2ViewInfoRegistrator View { get; set; }
        public event NavBarLinkEventHandler LinkClicked;

        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit()
        {
            Nodes.Clear();
            foreach (var g in Groups)
            {
                var n = Nodes.Add(g.Caption);
                n.NodeFont = new Font(Font, FontStyle.Bold);
                foreach (var l in g.ItemLinks) n.Nodes.Add(l.Item.Caption).Tag = l;
                if (g.Expanded) n.Expand();
            }
        }

        protected override void OnNodeMouseClick(TreeNodeMouseClickEventArgs e)
        {
            base.OnNodeMouseClick(e);
            if (e.Node.Tag is NavBarItemLink l) LinkClicked?.Invoke(this, new NavBarLinkEventArgs(l));
        }
    }
}

namespace DevExpress.XtraNavBar.ViewInfo
{
    public class XP2ViewInfoRegistrator { }
}
