/*
 * Routes focus, mouse and state-change events to the owning PanelOwner. Enter and Leave move focus
 * for a disabled or read-only owner, which may hand it to a PanelEditor's editor handler. A left
 * mouse release commits through the owner. ApplyChangeFlags copies highlight and focus into the
 * owner's state handler and raises its change callbacks.
 */
using System;
using System.Windows.Forms;
using C1.Framework;

namespace C1.Win.C1InputPanel {
 internal class InputPanelHandler : InputPanelEventsBase {
  public override void OnLeave(EventArgs e) {
   if(this.owner is PanelEditor) {
    (this.owner as PanelEditor).GetEditorHandler().SetFocused(false);
   }
   base.OnLeave(e);
  }
  protected PanelOwner owner;

  internal InputPanelHandler(PanelOwner ownerElement) {
   this.owner=ownerElement;
  }

  public override void OnEnter(EventArgs e) {
   if(!this.owner.IsEnabled()||!this.owner.IsEditable()) {
    if(!this.owner.IsFocusable()) {
     this.SetFocused(false);
    } else {
     // A focusable but read-only PanelEditor gives focus to its editor handler instead of this
     // handler.
     if(this.owner is PanelEditor&&!this.owner.IsEditable()) {
      this.SetFocused(false);
      (this.owner as PanelEditor).GetEditorHandler().SetFocused(true);
     }
    }
   }
  }

  public override void OnGotFocus(EventArgs e) {
  }
  public override void OnLostFocus(EventArgs e) {
  }
  public override void OnMouseUp(MouseEventArgs e) {
   if(e.Button==MouseButtons.Left) {
    this.CommitEdit();
   }
  }
  public override void OnMouseMove(MouseEventArgs e) {
  }
  protected override void CommitEdit() {
   owner.PerformCommit();
  }    

  protected override void ApplyChangeFlags(IFrameworkElement.ChangeFlags flags) {
   // The owner is updated only when IsHighlighted differs from bit 1024, for example highlighted
   // with the bit clear; focus is checked the same way against bit 512.
   if(this.IsHighlighted()^((ushort)flags&1024)==1024) {
    this.owner.GetStateHandler().SetHighlighted(IsHighlighted());
    this.owner.OnHighlightChanged();
   }
   if(this.IsFocused()^((ushort)flags&512)==512) {
    this.owner.GetStateHandler().SetFocused(this.IsFocused());
    this.owner.OnFocusChanged();
   }    
  }
 }
}
