/*
 * Wraps one ElementContainer as the only child of a date picker's group; it reports no items of
 * its own and passes each style update to that container.
 */
namespace C1.Win.C1InputPanel
{
	using C1.Framework;

	internal class ContentPanelElement : InputPanelGroup
	{
		private ElementContainer content;

		internal ContentPanelElement(InputDatePickerElement owner) : base(owner)
		{
			this.content = new ElementContainer(owner);
			this.a5().Add(this.content);
		}

		internal ElementContainer GetContent()
		{
			return this.content;
		}

		internal override IElementCollection GetItems()
		{
			return InputUtil.EmptyElementList;
		}

		internal override void UpdateItems(Defaults styles)
		{
			this.content.a(styles);
		}
	}
}
