/// <summary>
/// Holds the settings of one conversion run. The constructor stores its arguments, derives a few
/// flags from them, and builds the settings and options objects. Clone copies every field into a
/// new instance.
/// </summary>
internal class ConversionJob {
	internal string sourcePath, targetPath, extraPath;
	internal bool firstOption, secondOption, thirdOption;
	internal string statusText = "";
	internal bool sameSourceAndTarget, primaryEnabled, secondaryEnabled, fourthOption;
	internal int limit, secondLimit;
	internal ParameterDetail[] items;
	internal bool sourceIsSpecial, lastOption;
	internal _g752 options;
	internal TypeDetail settings;
	/// <summary>
	/// Used only by Clone, which sets every field itself.
	/// </summary>
	private ConversionJob() {
	}
	internal ConversionJob(string source, string target, string extra, bool first, bool second, bool third, bool fourth, bool unusedFlagA, bool unusedFlagB, string unusedText, int limitValue, int secondLimitValue, ParameterDetail[] itemList, bool settingsFlag, bool primary, bool secondary, string settingsText, string settingsSecondText, string settingsThirdText, ParameterType settingsKind, bool settingsFirstFlag, bool settingsSecondFlag, bool skipThirdText, int settingsNumber, bool last, int settingsSecondNumber, bool settingsLastFlag) {
		sourcePath = source;
		targetPath = target;
		extraPath = extra;
		firstOption = first;
		secondOption = second;
		thirdOption = third;
		// String == compares case-sensitively, so "a.h" and "A.h" count as different paths.
		sameSourceAndTarget = source == target;
		primaryEnabled = primary;
		secondaryEnabled = secondary;
		fourthOption = fourth;
		limit = limitValue;
		secondLimit = secondLimitValue;
		items = itemList;
		sourceIsSpecial = KeywordCheck.IsCSharpKeyword(source);
		lastOption = last;
		// Settings are built only when primary or secondary is on, and stay null otherwise, so
		// readers must check for null. When skipThirdText is true, an empty string is passed in
		// place of the third text.
		if (primary || secondaryEnabled)
			settings = new TypeDetail(settingsText, false, settingsFirstFlag, settingsSecondFlag, settingsKind, settingsFlag, settingsSecondText, skipThirdText ? "" : settingsThirdText, skipThirdText, settingsNumber, settingsSecondNumber, settingsLastFlag);
		else
			settings = null;
		// The fourth argument is true only for a positive limit, so 0 or -1 gives false while the
		// raw value is still passed.
		options = new _g752(primary, sameSourceAndTarget, secondaryEnabled, limit > 0, limit, secondLimit);
	}
	internal ConversionJob Clone {
		get {
			ConversionJob e = new ConversionJob();
			e.sourcePath = sourcePath;
			e.targetPath = targetPath;
			e.extraPath = extraPath;
			e.firstOption = firstOption;
			e.secondOption = secondOption;
			e.thirdOption = thirdOption;
			e.statusText = statusText;
			e.sameSourceAndTarget = sameSourceAndTarget;
			e.primaryEnabled = primaryEnabled;
			e.secondaryEnabled = secondaryEnabled;
			e.fourthOption = fourthOption;
			e.limit = limit;
			e.secondLimit = secondLimit;
			// The array itself is not copied, so changes to its elements show in both the original
			// and the clone.
			e.items = items;
			e.sourceIsSpecial = sourceIsSpecial;
			e.lastOption = lastOption;
			e.options = options;
			e.settings = settings;
			return e;
		}
	}
}
