/*
 * Group for a split button's menu pane. On a style update it applies the defaults' menu pane
 * element and the view's font before base processing; its items are its own children.
 */
namespace C1.Win.C1InputPanel
{
	using C1.Framework;

	internal class MenuPaneElement : InputPanelGroup
	{
		internal MenuPaneElement(SplitButtonBase owner) : base(owner)
		{
		}

		internal override IElementCollection GetItems()
		{
			return this.a5();
		}

		internal override void UpdateItems(Defaults styles)
		{
			this.b(styles.GetMenuElement(MenuStyles.Pane).e());
			XView view = this.ct() as XView;
			if (view != null)
			{
				this.c7().a(view.Font);
			}
			base.UpdateItems(styles);
		}

		internal SplitButtonBase GetOwner2()
		{
			return (SplitButtonBase)this.GetOwner();
		}
	}
}
