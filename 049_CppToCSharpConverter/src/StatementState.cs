/// <summary>
/// A statement together with its parse state and an optional tag.
/// </summary>
internal class StatementState
{
	internal StatementInfo Statement;
	internal StabilizeState State;
	internal string Tag = "";

	internal StatementState(StatementInfo statement)
	{
		Statement = statement;
		// Both constructors without a state argument start in HeaderState.
		State = StabilizeState.HeaderState;
	}

	internal StatementState(StatementInfo statement, string tag)
	{
		Statement = statement;
		State = StabilizeState.HeaderState;
		Tag = tag;
	}

	internal StatementState(StatementInfo statement, StabilizeState state)
	{
		Statement = statement;
		// Tag stays "" with this constructor.
		State = state;
	}

	private StatementState()
	{
	}

	internal StatementState Clone
	{
		// The fields are assigned as they stand, and Statement is not cloned.
		get
		{
			StatementState copy = new StatementState();
			copy.State = State;
			copy.Statement = Statement;
			copy.Tag = Tag;
			return copy;
		}
	}
}
