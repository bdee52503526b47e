/*
 * Holds per-panel state: three texts that start empty, an integer position and three flags. Each
 * field has its own getter and setter, and none of them checks its value. CopyFrom is the only
 * method that changes several fields at once: it reloads the position and lock from an
 * InputStateSource and clears the rest, except that a backup keeps keep-visible.
 */
namespace C1.Win.C1InputPanel
{
	/// <summary>
	/// Per-panel state: three texts, a position and three flags.
	/// </summary>
	internal class PanelState
	{
        /// <summary>
        /// The texts start empty rather than null, although the setters also accept null.
        /// </summary>
        private string _firstText = string.Empty;
        private string _secondText = string.Empty;
        private string _thirdText = string.Empty;
        /// <summary>
        /// The position starts at 0 and every flag starts false.
        /// </summary>
        private int _position;
        private bool _keepVisible;
        private bool _isActive;
        private bool _isLocked;

        internal PanelState()
		{
		}

        internal string GetFirstText()
        {
            return _firstText;
        }

        internal void SetFirstText( string value )
        {
            _firstText = value;
        }

        internal string GetSecondText()
        {
            return _secondText;
        }

        internal void SetSecondText( string value )
        {
            _secondText = value;
        }

        internal string GetThirdText()
        {
            return _thirdText;
        }

        internal void SetThirdText( string value )
        {
            _thirdText = value;
        }

        internal int GetPosition()
        {
            return _position;
        }

        internal void SetPosition( int value )
        {
            _position = value;
        }

        internal bool GetKeepVisible()
        {
            return _keepVisible;
        }

        internal void SetKeepVisible( bool value )
        {
            _keepVisible = value;
        }

        internal bool GetIsActive()
        {
            return _isActive;
        }

        internal void SetIsActive( bool value )
        {
            _isActive = value;
        }

        internal bool GetIsLocked()
        {
            return _isLocked;
        }

        internal void SetIsLocked( bool value )
        {
            _isLocked = value;
        }

        /// <summary>
        /// Resets the texts and the active flag, and takes the position and lock from the source.
        /// Keep-visible is cleared only when bBackup is false, so a backup copy keeps it.
        /// </summary>
        internal void CopyFrom( InputStateSource source, bool bBackup )
        {
            _firstText = string.Empty;
            _secondText = string.Empty;
            _thirdText = string.Empty;
            if( !bBackup )
            {
                _keepVisible = false;
            }
            _isActive = false;
            // Only the position and lock come from the source. For example, after CopyFrom every
            // text getter returns an empty string and GetIsActive returns false, whatever the
            // source holds.
            _position = source.GetPosition();
            _isLocked = source.GetIsLocked();
        }
	}
}
