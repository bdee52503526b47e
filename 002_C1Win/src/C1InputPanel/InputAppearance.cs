/*
 * Holds visual overrides for one input component (font, back color, emphasis and two alignments)
 * and copies them onto style objects. Each setter stores a changed value and calls Update, which
 * refreshes the owner's XInputElement while an owner is attached. ApplyTo and Initialize write
 * only values that differ from their defaults, so the style keeps everything else. CreateStyle
 * starts from a panel style and layers font, emphasis and back color on top.
 */
using System;
using System.Drawing;

namespace C1.Win.C1InputPanel
{
  internal class InputAppearance
  {
    #region ** fields
    private Font _font;
    /// <summary>
    /// Transparent means not set: Initialize skips it, and CreateStyle falls back to panel.aqq.
    /// </summary>
    private Color _backColor = Color.Transparent;
    private InputContentAlignment _secondaryContentAlignment;
    private InputContentAlignment _contentAlignment;
    private bool _emphasized;

    /// <summary>
    /// Null on clones, which makes Update do nothing.
    /// </summary>
    private InputComponent _owner;
    #endregion

    #region ** constructor
    internal InputAppearance(InputComponent owner) 
    {
      _owner = owner;
    }
    #endregion
    #region ** object model
    internal System.Drawing.Font Font
    {
      get
      {
        return _font;
      }
      set
      {
        // Compares references, so assigning a different Font object with equal settings still
        // counts as a change and calls Update.
        if (!System.Object.ReferenceEquals(value, Font)) 
        {
          _font = value;
          Update();
        }
      }
    }
    internal bool Emphasized
    {
      get
      {
        return _emphasized;
      }
      set
      {
        if (value != Emphasized) 
        {
          _emphasized = value;
          Update();
        }
      }
    }

    internal Color BackColor
    {
      get
      {
        return _backColor;
      }
      set
      {
        if (value != BackColor) 
        {
          _backColor = value;
          Update();
        }
      }
    }
    internal InputContentAlignment ContentAlignment
    {
      get
      {
        return _contentAlignment;
      }
      set
      {
        if (value != ContentAlignment) 
        {
          _contentAlignment = value;
          Update();
        }
      }
    }
    internal InputContentAlignment SecondaryContentAlignment
    {
      get
      {
        return _secondaryContentAlignment;
      }
      set
      {
        if (value != SecondaryContentAlignment) 
        {
          _secondaryContentAlignment = value;
          Update();
        }
      }
    }
    #endregion
    #region ** cloning
    internal InputAppearance Clone()
    {
      // MemberwiseClone is shallow, so the clone shares the same Font object. Clearing _owner
      // keeps the clone's setters from refreshing the original owner.
      InputAppearance result = (InputAppearance)this.MemberwiseClone();
      result._owner = null;
      return result;
    }
    #endregion
    #region ** implementation
    internal C1.Framework.ar ApplyTo(C1.Framework.ar s)
    {
        // Initialize works on the value returned by e(), which is also what the method returns.
        // The four related values are passed too, and Initialize ignores any that are null.
        s = s.e();
        Initialize(s);
        Initialize(s.av());
        Initialize(s.y());
        Initialize(s.af());
        Initialize(s.s());
        return s;
    }
    internal C1.Framework.ar CreateStyle(Defaults panel, bool caption)
    {
        // A caption starts from OuterText, any other element from InnerText. Alignments are not
        // applied here.
        C1.Framework.ar result = caption ? panel.a(CoreStyles.OuterText) : panel.a(CoreStyles.InnerText);
        result = result.e();
        // Font and emphasis also go to result.s() when that is not null.
        if (Font != null)
        {
            result.a(Font); if (result.s() != null) result.s().a(Font);
        }
        if (Emphasized) { result.c(true); if (result.s() != null) result.s().c(true); }
        // The component's own color wins. For example, Red is used as is. If it is Transparent and
        // panel.aqq is not, panel.aqq is used. If both are Transparent, the result keeps its
        // starting color.
        if (BackColor != Color.Transparent)
        {
            result.b(BackColor);
        }
        else if (panel.aqq != Color.Transparent)
        {
            result.b(panel.aqq);
        }
        return result;
    }
    private void Update()
    {
      if (_owner != null)
      {
        _owner.XInputElement.bq();
        _owner.XInputElement.c8();
      }
    }
    private void Initialize(C1.Framework.ar s)
    {
      if (s != null) 
      {
        if (Font != null)
        {
          s.a(Font);
        }
        if (BackColor != Color.Transparent)
        {
          s.b(BackColor);
        }
        if (Emphasized)
        {
          s.c(true);
        }
        // NearNear is taken as the default and not written. Any other value is cast through byte,
        // so its underlying value must fit in a byte and match C1.Framework.ai.
        if (ContentAlignment != InputContentAlignment.NearNear)
        {
          s.a((C1.Framework.ai)(byte)ContentAlignment);
        }
        if (SecondaryContentAlignment != InputContentAlignment.NearNear)
        {
          s.b((C1.Framework.ai)(byte)SecondaryContentAlignment);
        }
      }
    }
    #endregion
  }
}
