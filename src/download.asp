Stand-in for the agent installer download: the agent is a separate program that cannot be had here.
