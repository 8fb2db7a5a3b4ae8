/*
 * Declares delegate signatures that all return void and take nothing, one int or two strings; only
 * clearInstanceNumber is public.
 */
using System;

namespace httpClient
{
	public delegate void clearInstanceNumber();
	delegate void progressSpeed(int val);
	delegate void progressStep(int step);
	delegate void showProgressBar();
	delegate void updateProgress(int val);
	delegate void hideProgressBar();
	delegate void waitProgress();
	delegate void updateLabel(String StatusBar, String msg);
	delegate void stopProgress();
}
